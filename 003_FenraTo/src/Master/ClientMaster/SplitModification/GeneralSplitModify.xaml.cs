/*
 * Drives a screen that loads one client's details from a master service, lets the user edit them
 * and sends them back, in one of two modes picked by the option name given to the constructor.
 * With brclisplit2802 it shows the grouping panel and edits family, dealer, introducer and similar
 * codes, backed by lookup lists from getGroupMasterDetail. Otherwise it edits personal and UCC
 * fields plus a grid of up to twenty referred codes. A client is chosen in a search dialog or
 * typed in, and Filldata then starts asynchronous calls whose completion handlers fill the
 * controls. Edit unlocks the fields and loads the lookups, and Save fills the shared
 * generalsplitmodify record and sends it with setTerm.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using FenraTo.ClientMaster.Helper;
using System.Security;
using System.ServiceModel;
using System.Data;
using System.Windows.Threading;
using MasterProxy = FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using System.Collections.Generic;
using TalteTra;
using AddonProxy = FenraTo.AddonProxy;
using DevExpress.Xpf.Grid.LookUp;

using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid.TreeList;

namespace FenraTo.Master.ClientMaster.SplitModification
{
    public partial class GeneralSplitModify : BaseControl, IBaseControl
    {
        #region Variables
        /// <summary>
        /// Holds the latest master service proxy. Each call site creates a new one, and each
        /// completion handler detaches itself through this field, so it detaches from whatever
        /// proxy the field holds when the reply arrives.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Created on first use in CheckRole and used only for the role check.
        /// </summary>
        AddonProxy.AddonServiceClient _AddonProxy = null;
        App app = (App)Application.Current;
        /// <summary>
        /// Number given to the next row CreateRow adds; it is recomputed from the grid's row count
        /// on every call.
        /// </summary>
        int index;
        /// <summary>
        /// List bound to the reference grid after a grouping load or CreateRow; CreateRow appends
        /// new rows to it.
        /// </summary>
        List<getReferenceMasterSC> ilist1 = new List<getReferenceMasterSC>();
        /// <summary>
        /// Set to Updated when Edit comes through the CRUD bar. Row, popup and validation handlers
        /// act only when it is Inserted or Updated. The save message also uses it, as in "Record
        /// Updated Successfully".
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Option name from the constructor. Some checks test for brclisplit2802 and others for
        /// brclisplit2801. Any third value therefore gets the personal fields in IsReadOnlyControls
        /// and ClearControl, but the grouping branch in the getTerm reply and in Save.
        /// </summary>
        private string tcoptname = string.Empty;
        /// <summary>
        /// Source of the fixed gender, marital status and UCC service lists bound in the master
        /// details reply.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// One search dialog reused by every search; its SearchDone and Closed handlers are
        /// attached once, in the constructor.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Shared record that Save fills and sends. A brclisplit2801 load makes it the DataContext
        /// of LayoutRoot, and the nationality popup writes into it.
        /// </summary>
        Model.generalsplitmodify splitmodify = new Model.generalsplitmodify();
        List<Model.generalsplitmodify> listsplit = new List<Model.generalsplitmodify>();
        /// <summary>
        /// These lookup lists start empty and are replaced by the getGroupMasterDetail reply.
        /// Besides feeding the lookup editors, they are searched by code to fill the matching name
        /// boxes on load and on selection.
        /// </summary>
        List<ClientFamilyMasterSC> _getSortFamily = new List<ClientFamilyMasterSC>();
        List<getSubFamilySC> _getSortSubFamily = new List<getSubFamilySC>();
        List<getDealerMasterSC> _getSortDealer = new List<getDealerMasterSC>();
        List<getTeamLeaderSC> _getSortTeamleader = new List<getTeamLeaderSC>();
        List<getIntroducerMasterSC> _getSortIntroducer = new List<getIntroducerMasterSC>();
        List<getRelationshipGroupSC> _getSortRelation = new List<getRelationshipGroupSC>();
        List<getInvestorGroupSC> _getSortInvestor = new List<getInvestorGroupSC>();
        List<getCurDealerMasterSC> _getSortCurDealer = new List<getCurDealerMasterSC>();
        List<getRealFamilyMasterSC> _getSortRealFamily = new List<getRealFamilyMasterSC>();
        /// <summary>
        /// Save right from the role check. It stays false until that reply arrives with a true
        /// first value, so a Save before then shows the no-rights message.
        /// </summary>
        bool lSaveEnable = false;
        #endregion variables
        /// <summary>
        /// Typed view of the occupation lookup's item source. The occupation popup and selection
        /// handlers write into its first element.
        /// </summary>
        public List<getKraOccupationSC> KRADetails1Context
        {
            get { return (List<getKraOccupationSC>)leOccupation.ItemsSource; }
            set
            {
                leOccupation.ItemsSource = value;
            }
        }
        /// <summary>
        /// Typed view of the reference grid's item source. The cast expects a List of
        /// getReferenceMasterSC.
        /// </summary>
        public List<getReferenceMasterSC> GroupDetailContext
        {
            get { return (List<getReferenceMasterSC>)this.grdRefMaster.ItemsSource; }
            set
            {
                this.grdRefMaster.ItemsSource = value;
            }
        }
        #region Constructor
        /// <summary>
        /// Builds the screen for one option name: it wires the search dialog, shortcuts and CRUD
        /// bar, locks the fields and starts the role check. In grouping mode it also starts the
        /// lookup load.
        /// </summary>
        public GeneralSplitModify(string optname)
            : base()
        {
            // Tells the base control that only one instance of this screen is allowed.
            base.AllowMultipleInstance = false;
            InitializeComponent();
            tcoptname = optname;
            // Attached once here; btnBasic_SearchClick reuses the same dialog, so these handlers
            // are not attached again.
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed += new EventHandler(gcSearch_Closed);
            ShortCutBind();
            CrudCall();
            // Every editable field of the active mode starts locked until Edit unlocks it.
            IsReadOnlyControls(true);
            // Only grouping mode loads its lookups up front and swaps the split panel for the
            // grouping panel. The other mode loads its lookups when Edit is pressed.
            if (tcoptname == "brclisplit2802")
            {
                GetMasterDetails();
                lygsplitmodify.Visibility = Visibility.Collapsed;
                lyggroupingdetails.Visibility = Visibility.Visible;
            }
            // Save stays disabled in effect until the asynchronous role reply sets lSaveEnable.
            CheckRole();

        }
        #endregion Constructor


        #region Procedures

        /// <summary>
        /// Asks the addon service for the CLIENTEDT right. The reply handler turns the first
        /// returned value into lSaveEnable and the Save button state.
        /// </summary>
        private void CheckRole()
        {
            //Check Role
            if (_AddonProxy == null)
            {
                // The proxy is created once and pointed at the application's current URL. Later
                // role checks reuse it.
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress address = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = address;
            }
            // The handler is attached before the call starts and removes itself when it runs, so
            // each check gets exactly one reply handling.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("CLIENTEDT", "", "", null);
        }
        /// <summary>
        /// Requests the grouping lookup lists for this option name on a fresh proxy;
        /// mClient_getGroupMasterDetailCompleted binds them.
        /// </summary>
        private void GetMasterDetails()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getGroupMasterDetailCompleted += new EventHandler<MasterProxy.getGroupMasterDetailCompletedEventArgs>(mClient_getGroupMasterDetailCompleted);
            mClient.getGroupMasterDetailAsync("", tcoptname, "Fetching");
        }
        /// <summary>
        /// Closing only hides the dialog. The same instance stays in gcSearch and is shown again on
        /// the next search.
        /// </summary>
        private void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds the search grid's columns from parallel pipe-separated strings, where the nth
        /// entry of each string describes the nth column. For example, the first entries make
        /// OOWNCODE a column captioned Client Code, 120 wide, of type C, visible and marked unique.
        /// The remaining columns are marked not unique.
        /// </summary>
        private void GridColumnGenerator()
        {
            string strCaption = string.Empty;                                          // Header Caption
            string strBoundColumn = string.Empty;                                      // Bound Column
            string strIsVisible = string.Empty;
            string strColSize = string.Empty;                                          // Column Size
            string strColTyp = string.Empty;
            string strIsUnique = string.Empty;
            try
            {
                // Columns are cleared first so that repeated searches do not stack duplicate
                // columns.
                gcSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                strCaption = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Sub Code";
                strBoundColumn = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|SUBCODE";
                strColSize = "120|250|120|120|100|100|100";
                strColTyp = "C|C|C|C|C|C|C";
                strIsVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                strIsUnique = "Y|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(strCaption, strBoundColumn, strIsVisible, strColSize, strColTyp, strIsUnique, gcSearch.GridControl, "", false);
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Locks (p true) or unlocks (p false) only the fields of the current mode. IsReadOnly is
        /// set to p and IsEnabled to its opposite, so a locked field is also disabled.
        /// txtClientcode is not touched here; callers set it themselves.
        /// </summary>
        private void IsReadOnlyControls(bool p)
        {
            if (tcoptname == "brclisplit2802")
            {
                leFamily.IsReadOnly = leDealer.IsReadOnly = leTeamleader.IsReadOnly = leSubFamily.IsReadOnly = leIntroducer.IsReadOnly = leInvestorCode.IsReadOnly = txtrefby.IsReadOnly = chkmarginaccount.IsReadOnly = leCurrDealer.IsReadOnly = CCurtxtDealerName.IsReadOnly = leRelationship.IsReadOnly = leRealFamily.IsReadOnly = CCurtxtRealFamily.IsReadOnly = p;

                leFamily.IsEnabled = leDealer.IsEnabled = leTeamleader.IsEnabled = leSubFamily.IsEnabled = leIntroducer.IsEnabled = leInvestorCode.IsEnabled = txtrefby.IsEnabled = chkmarginaccount.IsEnabled = leCurrDealer.IsEnabled = CCurtxtDealerName.IsEnabled = leRelationship.IsEnabled = leRealFamily.IsEnabled = CCurtxtRealFamily.IsEnabled = !p;

            }
            else
            {
                txtFirstName.IsReadOnly = txtPanCard.IsReadOnly = txtUidAadhar.IsReadOnly = cbcGender.IsReadOnly = cbcMarital.IsReadOnly = cbcNationality.IsReadOnly = cbcUccCategory.IsReadOnly = cbcUccService.IsReadOnly = nisdnocor.IsReadOnly = cstdnocor.IsReadOnly = leOccupation.IsReadOnly = ctxtNoDirectors.IsReadOnly = dtdob.IsReadOnly = p;

                txtFirstName.IsEnabled = txtPanCard.IsEnabled = txtUidAadhar.IsEnabled = cbcGender.IsEnabled = cbcMarital.IsEnabled = cbcNationality.IsEnabled = cbcUccCategory.IsEnabled = cbcUccService.IsEnabled = nisdnocor.IsEnabled = cstdnocor.IsEnabled = leOccupation.IsEnabled = ctxtNoDirectors.IsEnabled = dtdob.IsEnabled = !p;
            }
        }
        /// <summary>
        /// Handles a pick in the search dialog. It shows the chosen client code, loads that client
        /// through Filldata and hides the dialog. A cancelled search or an empty selection does
        /// nothing.
        /// </summary>
        void gcSearch_SearchDone(bool completedWork)
        {
            try
            {

                if (completedWork)
                {
                    Model.getClientlisttable sel = gcSearch.GridControl.SelectedItem as Model.getClientlisttable;
                    if (sel != null)
                    {
                        // The code is read from the focused row, while txtClientcode comes from
                        // the selected item. Filldata passes this value to the grouping call, but
                        // its getTerm call reads txtClientcode.Text.
                        string tempclientcode = (string)gcSearch.GridControl.GetCellValue(gcSearch.GridControl.View.FocusedRowHandle, "OOWNCODE");
                        txtClientcode.Text = sel.OOWNCODE;
                        Filldata(tempclientcode);
                        gcSearch.Hide();
                        completedWork = false;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Routes the shared CRUD bar's Edit, Save, Info, Search and Cancel actions to this screen.
        /// Each delegate reports success by returning true.
        /// </summary>
        private void CrudCall()
        {
            _CurrCRUDControl = crud;
            crud.EditFunc = () =>
            {
                // The state is set before btnEdit_Click runs, because the grouping replies and row
                // handlers it triggers test for Updated.
                this.CurrCRUDState = "Updated";
                this.btnEdit_Click(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                this.btnSave_Click(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
            crud.SearchFunc = () =>
            {
                this.btnBasic_SearchClick(null, null);
                return true;
            };
            // Cancel blanks the client code and queues focus back to it on the dispatcher, so
            // focus moves after the current input finishes. It then blanks the mode's fields and
            // locks them again.
            crud.CancelFunc = () =>
            {
                this.txtClientcode.Text = string.Empty;
                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                {
                    this.txtClientcode.Focus();

                }));
                ClearControl();
                IsReadOnlyControls(true);
                return true;
            };
        }
        /// <summary>
        /// Lists the Edit, Save and Cancel shortcuts for the info panel. Save carries CLIENTEDT,
        /// the same right CheckRole asks for.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tblldsw = new List<tbllds>();
            tblldsw.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
            tblldsw.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "CLIENTEDT" });
            tblldsw.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            // The flag passed to FillGrid is true only for brclisplit2801.
            ShortcutKeyInfo.FillGrid(tblldsw, tcoptname == "brclisplit2801" ? true : false);
        }
        /// <summary>
        /// Starts loading a client on a fresh proxy. Outside brclisplit2802 it also requests the
        /// grouping details that fill the referred-codes grid. In every mode it requests getTerm
        /// with the text in txtClientcode and the option name. The two replies arrive independently
        /// and fill separate parts of the screen.
        /// </summary>
        private void Filldata(string clientcode)
        {
            mClient = ServiceFactory.CreateMasterClient();
            if (tcoptname != "brclisplit2802")
            {
                mClient.getGroupingDetailsCompleted += new EventHandler<MasterProxy.getGroupingDetailsCompletedEventArgs>(mClient_getGroupingDetailsCompleted);
                mClient.getGroupingDetailsAsync(0, clientcode);
            }
            mClient.getTermCompleted += new EventHandler<MasterProxy.getTermCompletedEventArgs>(mClient_getTermCompleted);
            // Both branches issue the same getTerm call.
            if (tcoptname == "brclisplit2801")
            {
                mClient.getTermAsync(txtClientcode.Text, 0, "", tcoptname);

            }
            else
            {
                mClient.getTermAsync(txtClientcode.Text, 0, "", tcoptname);
            }
        }
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Appends a blank reference row numbered one past the current row count, capped at twenty
        /// rows, and opens the editor on its ReferredCode cell. With three rows, index becomes 4
        /// and the new row gets ReferenceCode 4. With twenty rows, index becomes 21 and nothing is
        /// added.
        /// </summary>
        void CreateRow()
        {
            List<getReferenceMasterSC> ilist = new List<getReferenceMasterSC>();
            List<getReferenceMasterSC> ilis = (List<getReferenceMasterSC>)this.grdRefMaster.ItemsSource;
            // When the grid already holds a list, ilist1 is that same object, so the Add below
            // changes the bound list directly.
            ilist1 = ilis ?? new List<getReferenceMasterSC>();
            if (ilis == null || ilis.Count == 0)
                index = 0;
            else
                index = ilis.Count;
            index++;
            if (index > 20)
                return;
            ilist1.Add(new getReferenceMasterSC { ReferenceCode = index.ToString(), ReferredCode = "", ReferredName = "" });
            grdRefMaster.ItemsSource = ilist1;
            this.grVWRefMaster.MoveLastRow();
            this.grdRefMaster.RefreshData();
            // Makes the second column editable for the new row.
            this.grdRefMaster.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
            // Any open editor is closed first, so the one shown next belongs to the new row's
            // ReferredCode cell.
            this.grVWRefMaster.CloseEditor();
            grdRefMaster.View.ShowEditor();
        }
        /// <summary>
        /// Blanks the current mode's fields. In split mode it also unbinds the reference grid, so
        /// the next grouping load or CreateRow starts from an empty list.
        /// </summary>
        private void ClearControl()
        {
            if (tcoptname == "brclisplit2802")
            {
                leFamily.Text = txtFamilyName.Text = leDealer.Text = txtDealerName.Text = leTeamleader.Text = txtTeamleadername.Text = leSubFamily.Text = txtSubFamilyName.Text = leIntroducer.Text = leInvestorCode.Text = txtIntroducerName.Text = txtInvestorName.Text = leRelationship.Text = txtRelationship.Text = leCurrDealer.Text = CCurtxtDealerName.Text = txtrefby.Text = string.Empty;
                chkmarginaccount.IsChecked = false;
            }
            else
            {
                txtFirstName.Text = txtPanCard.Text = txtUidAadhar.Text = cbcGender.Text = cbcMarital.Text = cbcNationality.Text = cbcUccCategory.Text = cbcUccService.Text = nisdnocor.Text = cstdnocor.Text = leOccupation.Text = ctxtNoDirectors.Text = dtdob.Text = string.Empty;
                grdRefMaster.ItemsSource = null;

            }
        }
        #endregion
        #region Methods
        public virtual void getdata(string clientcode, int recno)
        { }
        public void getdata(string clientcode, string recno)
        {
        }
        #endregion
        #region Events

        /// <summary>
        /// Detaches itself, then takes the first result value as the Save right. An error is shown
        /// and leaves the state unchanged. A null or empty result also leaves lSaveEnable at its
        /// previous value.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
            {
                if (e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        lSaveEnable = Convert.ToBoolean(e.Result[0]);
                        crud.SetEnable(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
                    }
                }
            }
        }

        /// <summary>
        /// Rebuilds the reference grid from the first group record's twenty numbered ReferredcodeN
        /// and ReferrednameN pairs. A slot is kept only when both its code and name are non-blank.
        /// Each kept row's ReferenceCode is its slot number, so gaps remain: if only slots 2 and 5
        /// are filled, the grid shows rows numbered 2 and 5.
        /// </summary>
        private void mClient_getGroupingDetailsCompleted(object sender, MasterProxy.getGroupingDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getGroupingDetailsCompleted -= new EventHandler<MasterProxy.getGroupingDetailsCompletedEventArgs>(mClient_getGroupingDetailsCompleted);

            List<ListContainer> objListContiner = null;

            // Proceeds only when the error check passes and the result unpacks into containers.
            // Container 0 holds the group record.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objListContiner))
            {
      
                List<getGroupMasterSC> listsplit = DeCompressor.Execute<List<getGroupMasterSC>>(objListContiner[0].ListItem);
                if (listsplit != null && listsplit.Count > 0)
                {
                    IList<getReferenceMasterSC> test2 = new List<getReferenceMasterSC>();
                    string[] itemsrefcode = { listsplit[0].Referredcode1, listsplit[0].Referredcode2, listsplit[0].Referredcode3,
                                        listsplit[0].Referredcode4,listsplit[0].Referredcode5,
                                        listsplit[0].Referredcode6,listsplit[0].Referredcode7,
                                        listsplit[0].Referredcode8,listsplit[0].Referredcode9,
                                        listsplit[0].Referredcode10,listsplit[0].Referredcode11,
                                        listsplit[0].Referredcode12,listsplit[0].Referredcode13,
                                        listsplit[0].Referredcode14,listsplit[0].Referredcode15,
                                        listsplit[0].Referredcode16,listsplit[0].Referredcode17,
                                        listsplit[0].Referredcode18,listsplit[0].Referredcode19,
                                        listsplit[0].Referredcode20};
                    string[] itemsrefname = { listsplit[0].Referredname1,listsplit[0].Referredname2,
                                        listsplit[0].Referredname3, listsplit[0].Referredname4,
                                        listsplit[0].Referredname5,listsplit[0].Referredname6,
                                        listsplit[0].Referredname7,listsplit[0].Referredname8,
                                        listsplit[0].Referredname9,listsplit[0].Referredname10,
                                        listsplit[0].Referredname11,listsplit[0].Referredname12,
                                        listsplit[0].Referredname13,listsplit[0].Referredname14,
                                        listsplit[0].Referredname15,listsplit[0].Referredname16,
                                        listsplit[0].Referredname17,listsplit[0].Referredname18,
                                        listsplit[0].Referredname19,listsplit[0].Referredname20};
                    // j runs over the twenty slots. Slot j pairs itemsrefcode[j] with
                    // itemsrefname[j], and its row number is j + 1.
                    for (int j = 0; j <= 19; j++)
                    {
                        if (!string.IsNullOrWhiteSpace(itemsrefcode[j]) && !string.IsNullOrWhiteSpace(itemsrefname[j]))
                        {
                            test2.Add(new getReferenceMasterSC
                            {
                                ReferenceCode = Convert.ToString(j + 1), // row index
                                ReferredCode = itemsrefcode.GetValue(j).ToString(),
                                ReferredName = itemsrefname.GetValue(j).ToString()
                            });
                        }
                    }
                    var test3 = from i in test2
                                orderby i.ReferredName
                                select i;
                    grdRefMaster.ItemsSource = test2;
                    // Keeps ilist1 on the bound list, so a later CreateRow appends to the rows
                    // shown.
                    ilist1 = test2 as List<getReferenceMasterSC>;
                }
                // After Edit, an empty grid gets one blank row, so a code can be typed at once.
                if (CurrCRUDState == "Updated")
                {
                    if (grdRefMaster.ItemsSource == null || grdRefMaster.VisibleRowCount == 0)
                    {
                        ilist1 = new List<getReferenceMasterSC>();
                        CreateRow();
                    }
                }
            }

        }

        /// <summary>
        /// Binds the split mode's combo boxes and occupation lookup. Each box's current text is
        /// saved first and put back after rebinding, so values shown from a loaded record survive.
        /// When the text is empty, the first item is selected instead. The lists come from fixed
        /// container positions: nationalities at 15, UCC categories at 30 and occupations at 18.
        /// </summary>
        private void mClient_getMasterDetailsCompleted(object sender, MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            mClient.getMasterDetailsCompleted -= new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
            List<ListContainer> objListContiner = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objListContiner))
            {
                // These texts are captured before ItemsSource changes, because rebinding can reset
                // what the box shows.
                string tempgender = cbcGender.Text;
                string tempmarital = cbcMarital.Text;
                string tempservice = cbcUccService.Text;
                string tempnationality = cbcNationality.Text;
                //cbcGender 
                cbcGender.ItemsSource = _static.CGender;
                cbcGender.DisplayMember = "DisplayMember";
                cbcGender.ValueMember = "CValueMember";
                if (string.IsNullOrWhiteSpace(tempgender))
                    cbcGender.SelectedIndex = 0;
                else
                    cbcGender.Text = tempgender;
                //cbcMarital 
                cbcMarital.ItemsSource = _static.MaritalStatus;
                cbcMarital.DisplayMember = "DisplayMember";
                cbcMarital.ValueMember = "CValueMember";
                if (string.IsNullOrWhiteSpace(tempmarital))
                    cbcMarital.SelectedIndex = 0;
                else
                    cbcMarital.Text = tempmarital;
                //cbcUccService 
                cbcUccService.ItemsSource = _static.UCCService;
                cbcUccService.DisplayMember = "DisplayMember";
                cbcUccService.ValueMember = "CValueMember";
                if (string.IsNullOrWhiteSpace(tempservice))
                    cbcUccService.SelectedIndex = 0;
                else
                    cbcUccService.Text = tempservice;
                //cbcNationality 
                cbcNationality.ItemsSource = DeCompressor.Execute<List<getNationilitylookupSC>>(objListContiner[15].ListItem);
                cbcNationality.DisplayMember = "Cnationalitydesc";
                cbcNationality.ValueMember = "Cnationalitycode";
                if (string.IsNullOrWhiteSpace(tempnationality))
                    cbcNationality.SelectedIndex = 0;
                else
                    cbcNationality.Text = tempnationality;
                //cbcUccCategory 
                List<ClientUccCategoryMasterSC> re = DeCompressor.Execute<List<ClientUccCategoryMasterSC>>(objListContiner[30].ListItem);
                // Keeps the first category for each description and sorts by description. The
                // description is both shown and stored, so two categories with the same
                // description appear as one entry.
                var f = re
                                .GroupBy(p => p.CUccCategoryDesc)
                                .Select(g => g.First())
                                .OrderBy(s => s.CUccCategoryDesc).ToList();
                cbcUccCategory.ItemsSource = f;
                cbcUccCategory.DisplayMember = "CUccCategoryDesc";
                cbcUccCategory.ValueMember = "CUccCategoryDesc";
                //leOccupation  
                var react = DeCompressor.Execute<List<getKraOccupationSC>>(objListContiner[18].ListItem);
                leOccupation.ItemsSource = react;
                leOccupation.DisplayMember = "Coccupationdesc";
                leOccupation.ValueMember = "Coccupationcode";

            }
        }

        /// <summary>
        /// Container 1 feeds split mode and container 2 feeds grouping mode. Split mode copies the
        /// first record's fields into the controls. Grouping mode sets each lookup to its code and
        /// fills the name box from the matching _getSort list. An empty grouping result only shows
        /// a message.
        /// </summary>
        private void mClient_getTermCompleted(object sender, MasterProxy.getTermCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getTermCompleted -= new EventHandler<MasterProxy.getTermCompletedEventArgs>(mClient_getTermCompleted);
            try
            {
                List<ListContainer> objlstCont;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objlstCont,true))
                {
                    List<generalsplitmodify> BindContext = DeCompressor.Execute<List<generalsplitmodify>>(objlstCont[1].ListItem);
                    List<generalsplitmodify> tempshortname = DeCompressor.Execute<List<generalsplitmodify>>(objlstCont[2].ListItem);

                    if (tcoptname == "brclisplit2801")
                    {
                        if (BindContext.Count > 0)
                        {
                            // Clearing the DataContext first makes the bindings re-read even when
                            // the same splitmodify object is assigned again.
                            LayoutRoot.DataContext = null;
                            LayoutRoot.DataContext = splitmodify;
                            txtClientcode.Text = BindContext[0].CLIENTCODE;
                            txtFirstName.Text = BindContext[0].CFATHERHUSBANDNAME;
                            Income.Text = BindContext[0].CINCOME.ToString();
                            Networth.Text = BindContext[0].NNETWORTH.ToString();
                            dtdob.Text = BindContext[0].DDATEOFBIRTH.ToString();
                            cbcGender.Text = BindContext[0].CGENDER;
                            cbcMarital.Text = BindContext[0].CMARITALSTATUS;
                            cbcNationality.Text = BindContext[0].CNATIONALITYCODE;
                            cbcUccService.Text = BindContext[0].CUCCSERVICEREQUIRED;
                            cbcUccCategory.Text = BindContext[0].CUCCCLIENTCATEGORY;
                            txtPanCard.Text = BindContext[0].PANGIR;
                            txtUidAadhar.Text = BindContext[0].CUNIQUEIDENTIFICATION;
                            leOccupation.Text = BindContext[0].COCCUPATION;
                            ctxtNoDirectors.Text = BindContext[0].NOOFDIRECTORS.ToString();
                        }

                    }
                    else
                    {

                        if (tempshortname.Count > 0)
                        {
                            // A blank code is shown as a single space rather than as empty text.
                            leFamily.Text = string.IsNullOrWhiteSpace(tempshortname[0].FAMILY) ? " " : tempshortname[0].FAMILY;
                            // Name lookups search the lists from getGroupMasterDetail. If that
                            // reply has not arrived, they search empty lists and the name becomes
                            // null.
                            txtFamilyName.Text = _getSortFamily.Where(p => p.Familycode == leFamily.Text).Select(p => p.Familyname).ToList().FirstOrDefault();
                            leSubFamily.Text = string.IsNullOrWhiteSpace(tempshortname[0].SUBGROPCODE) ? " " : tempshortname[0].SUBGROPCODE;
                            txtSubFamilyName.Text = _getSortSubFamily.Where(p => p.CSubFamilycode == leSubFamily.Text).Select(p => p.CSubFamilyname).ToList().FirstOrDefault();
                            leDealer.Text = string.IsNullOrWhiteSpace(tempshortname[0].DEALERCODE) ? " " : tempshortname[0].DEALERCODE;
                            txtDealerName.Text = _getSortDealer.Where(d => d.CDealercode == leDealer.Text).Select(d => d.CDealername).ToList().FirstOrDefault();
                            leTeamleader.Text = string.IsNullOrWhiteSpace(tempshortname[0].CTEAMLEADER) ? " " : tempshortname[0].CTEAMLEADER;
                            txtTeamleadername.Text = _getSortTeamleader.Where(t => t.CTeamleadercode == leTeamleader.Text).Select(t => t.CTeamleadername).ToList().FirstOrDefault();
                            leIntroducer.Text = string.IsNullOrWhiteSpace(tempshortname[0].CINTRODUCERCODE) ? " " : tempshortname[0].CINTRODUCERCODE;
                            txtIntroducerName.Text = _getSortIntroducer.Where(i => i.CIntroducercode == leIntroducer.Text).Select(i => i.CIntroducername).ToList().FirstOrDefault();
                            leRelationship.Text = string.IsNullOrWhiteSpace(tempshortname[0].CRELATIONSHIPCODE) ? " " : tempshortname[0].CRELATIONSHIPCODE;
                            txtRelationship.Text = _getSortRelation.Where(r => r.CRelationshipcode == leRelationship.Text).Select(r => r.CRelationshipname).ToList().FirstOrDefault();
                            leInvestorCode.Text = string.IsNullOrWhiteSpace(tempshortname[0].CINVESTORGROUP) ? " " : tempshortname[0].CINVESTORGROUP;
                            txtInvestorName.Text = _getSortInvestor.Where(r => r.CInvestorcode == leInvestorCode.Text).Select(r => r.CInvestorname).ToList().FirstOrDefault();
                            leCurrDealer.Text = string.IsNullOrWhiteSpace(tempshortname[0].CCURDEALERCODE) ? " " : tempshortname[0].CCURDEALERCODE;
                            CCurtxtDealerName.Text = _getSortCurDealer.Where(r => r.CurDealercode == leCurrDealer.Text).Select(r => r.CurDealername).ToList().FirstOrDefault();
                            leRealFamily.Text = string.IsNullOrWhiteSpace(tempshortname[0].CREALFAMILYCODE) ? " " : tempshortname[0].CREALFAMILYCODE;
                            CCurtxtRealFamily.Text = _getSortRealFamily.Where(r => r.CRealFamilycode == leRealFamily.Text).Select(r => r.CRealFamilyname).ToList().FirstOrDefault();
                            txtrefby.Text = tempshortname[0].CREFERREDBY;
                            // The margin box is checked for any value other than N, including
                            // blank or null.
                            chkmarginaccount.IsChecked = tempshortname.FirstOrDefault().CPOSTMARGINTOMARGINACCOUNT == "N" ? false : true;
                        }
                        else
                        {
                            MessageHelper.Show("Details does not exist");
                        }

                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Fills the grouping lookups from containers 0 to 5 and 8 to 10, and keeps each list in
        /// its _getSort field for later name lookups. Each editor shows and stores the code, while
        /// items are ordered by name, or by code for real family. It then turns the reference
        /// grid's code column into a lookup over container 7 and hooks the grid's focus handlers.
        /// </summary>
        private void mClient_getGroupMasterDetailCompleted(object sender, MasterProxy.getGroupMasterDetailCompletedEventArgs e)
        {
            mClient.getGroupMasterDetailCompleted -= new EventHandler<MasterProxy.getGroupMasterDetailCompletedEventArgs>(mClient_getGroupMasterDetailCompleted);
            IsLoading = false;
            List<ListContainer> objListContiner = null;
            // Nothing is bound unless the error check passes and the containers unpack. In that
            // case the lookups keep their earlier sources.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out objListContiner,true))
            {
                _getSortFamily = DeCompressor.Execute<List<ClientFamilyMasterSC>>(objListContiner[0].ListItem);
                // When a list comes back null, the editor keeps its previous items, but the field
                // now holds null, so the name handlers skip their lookups.
                if (_getSortFamily != null)
                    leFamily.ItemsSource = _getSortFamily.OrderBy(i => i.Familyname);
                leFamily.DisplayMember = "Familycode";
                leFamily.ValueMember = "Familycode";

                _getSortSubFamily = DeCompressor.Execute<List<getSubFamilySC>>(objListContiner[1].ListItem);
                if (_getSortSubFamily != null)
                    leSubFamily.ItemsSource = _getSortSubFamily.OrderBy(i => i.CSubFamilyname);
                leSubFamily.DisplayMember = "CSubFamilycode";
                leSubFamily.ValueMember = "CSubFamilycode";


                _getSortDealer = DeCompressor.Execute<List<getDealerMasterSC>>(objListContiner[2].ListItem);
                if (_getSortDealer != null)
                    leDealer.ItemsSource = _getSortDealer.OrderBy(i => i.CDealername);
                leDealer.DisplayMember = "CDealercode";
                leDealer.ValueMember = "CDealercode";


                _getSortTeamleader = DeCompressor.Execute<List<getTeamLeaderSC>>(objListContiner[3].ListItem);
                if (_getSortTeamleader != null)
                    leTeamleader.ItemsSource = _getSortTeamleader.OrderBy(i => i.CTeamleadername);
                leTeamleader.DisplayMember = "CTeamleadercode";
                leTeamleader.ValueMember = "CTeamleadercode";


                _getSortIntroducer = DeCompressor.Execute<List<getIntroducerMasterSC>>(objListContiner[4].ListItem);
                if (_getSortIntroducer != null)
                    leIntroducer.ItemsSource = _getSortIntroducer.OrderBy(i => i.CIntroducername);
                leIntroducer.DisplayMember = "CIntroducercode";
                leIntroducer.ValueMember = "CIntroducercode";


                _getSortRelation = DeCompressor.Execute<List<getRelationshipGroupSC>>(objListContiner[5].ListItem);
                if (_getSortRelation != null)
                    leRelationship.ItemsSource = _getSortRelation.OrderBy(i => i.CRelationshipname);
                leRelationship.DisplayMember = "CRelationshipcode";
                leRelationship.ValueMember = "CRelationshipcode";

                _getSortInvestor = DeCompressor.Execute<List<getInvestorGroupSC>>(objListContiner[8].ListItem);
                if (_getSortInvestor != null)
                    leInvestorCode.ItemsSource = _getSortInvestor.OrderBy(i => i.CInvestorname);
                leInvestorCode.DisplayMember = "CInvestorcode";
                leInvestorCode.ValueMember = "CInvestorcode";

                _getSortCurDealer = DeCompressor.Execute<List<getCurDealerMasterSC>>(objListContiner[9].ListItem);
                if (_getSortCurDealer != null)
                    leCurrDealer.ItemsSource = _getSortCurDealer.OrderBy(i => i.CurDealername);
                leCurrDealer.DisplayMember = "CurDealercode";
                leCurrDealer.ValueMember = "CurDealercode";

                _getSortRealFamily = DeCompressor.Execute<List<getRealFamilyMasterSC>>(objListContiner[10].ListItem);
                if (_getSortRealFamily != null)
                    leRealFamily.ItemsSource = _getSortRealFamily.OrderBy(i => i.CRealFamilycode);
                leRealFamily.DisplayMember = "CRealFamilycode";
                leRealFamily.ValueMember = "CRealFamilycode";

                // In Inserted state, a missing or empty reference list gets one blank row, so the
                // user can begin typing a code.
                if (CurrCRUDState == "Inserted")
                {
                    ilist1 = new List<getReferenceMasterSC>();
                    ilist1 = this.grdRefMaster.ItemsSource as List<getReferenceMasterSC>;
                    if (ilist1 == null)
                    {
                        CreateRow();
                    }
                    else
                    {
                        if (ilist1.Count == 0)
                        {
                            CreateRow();
                        }
                    }
                }
                LookUpEditSettings editSettings = new LookUpEditSettings();
                editSettings.AutoComplete = true;
                editSettings.ImmediatePopup = true;
                editSettings.IncrementalFiltering = false;
                editSettings.IsTextEditable = true;
                editSettings.PopupWidth = 300;
                List<getReferenceCodeSC> refcode = new List<getReferenceCodeSC>();
                // Puts an empty entry at the top of the code lookup, ahead of the codes from
                // container 7.
                refcode.Add(new getReferenceCodeSC { ReferredCode = "", ReferredName = "" });
                refcode.AddRange(DeCompressor.Execute<List<getReferenceCodeSC>>(objListContiner[7].ListItem));
                editSettings.ItemsSource = refcode;
                editSettings.ValueMember = "ReferredCode";
                editSettings.DisplayMember = "ReferredCode";
                // Column 1 becomes a searchable, editable lookup whose chosen ReferredCode is both
                // displayed and stored. grVWRefMaster_CellValueChanging reads this item source to
                // find names.
                this.grdRefMaster.Columns[1].EditSettings = editSettings;
                // These handlers keep focus on blank ReferredCode cells. They are added each time
                // this reply arrives.
                this.grVWRefMaster.HiddenEditor += new DevExpress.Xpf.Grid.EditorEventHandler(grVWRefMaster_HiddenEditor);
                this.grdRefMaster.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(grdRefMaster_CurrentItemChanged);
            }
        }
        /// <summary>
        /// Clears the search grid and its loading panel, then binds the returned client rows. An
        /// empty result shows a message and leaves the grid empty.
        /// </summary>
        private void mClient_getSearchMasterCompleted(object sender, MasterProxy.getSearchMasterCompletedEventArgs e)
        {
            try
            {
                mClient.getSearchMasterCompleted -= new EventHandler<MasterProxy.getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                gcSearch.GridControl.ItemsSource = "";
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> _result = new List<getClientlisttable>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, e.Error, out _result))
                {
                    if ((from n in _result
                         select n).Count() == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        this.gcSearch.GridControl.ShowLoadingPanel = false;
                        this.gcSearch.ItemsSource = "";
                        return;
                    }
                    gcSearch.ItemsSource = _result;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Only a result of exactly 99~ counts as success. In that case a message built from
        /// CurrCRUDState is shown and Info is enabled. Any other result cancels the CRUD
        /// transaction. A failed error check runs the Cancel delegate, which also clears and locks
        /// the screen.
        /// </summary>
        private void mClient_setTermCompleted(object sender, MasterProxy.setTermCompletedEventArgs e)
        {
            ErrorWindow.Result result;
            IsLoading = false;
            mClient.setTermCompleted -= new EventHandler<MasterProxy.setTermCompletedEventArgs>(mClient_setTermCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result == "99~")
                    {
                        result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully");
                        crud.SetEnable(ButtonType.Info, true);
                        // Commit happens only after the user confirms with Ok and the state is
                        // Updated. Focus then returns to the client code, the fields lock and the
                        // code box reopens for the next client.
                        if (result == ErrorWindow.Result.Ok)
                        {

                            if (CurrCRUDState.ToString() == "Updated")
                            {
                                MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                                {
                                    this.txtClientcode.Focus();

                                }));
                                IsReadOnlyControls(true);
                                txtClientcode.IsReadOnly = false;
                                crud.CommitTransaction();
                            }
                        }
                    }
                    else
                    {
                        crud.CancelTransaction();
                    }
                }
                else
                {
                    crud.CancelFunc();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Refuses editing for a fixed list of firm numbers. Otherwise, with no client code it
        /// keeps the fields locked and sends focus to the code box. With a code it unlocks the
        /// mode's fields, requests both lookup sets and makes sure the reference grid has a row to
        /// type in.
        /// </summary>
        public void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // This check runs first, so for these firms nothing is unlocked or loaded.
            if (CurrentCompany.Firmnumber == "TBS-000001" || CurrentCompany.Firmnumber == "TBC-000001" || CurrentCompany.Firmnumber == "REN-000001" || CurrentCompany.Firmnumber == "SHD-000001" || CurrentCompany.Firmnumber == "KCP-000001" || CurrentCompany.Firmnumber == "RMSB-00001" || CurrentCompany.Firmnumber == "RMC-000001" || CurrentCompany.Firmnumber == "NSB-000001" || CurrentCompany.Firmnumber == "NSC-000001" || CurrentCompany.Firmnumber == "RSC-000001" || CurrentCompany.Firmnumber == "PUR-000001" || CurrentCompany.Firmnumber == "ASK-000001" || CurrentCompany.Firmnumber == "ASK-000002" || CurrentCompany.Firmnumber == "LMS-000001" || CurrentCompany.Firmnumber == "ASK-000004" || CurrentCompany.Firmnumber == "AAS-000001" || CurrentCompany.Firmnumber == "AASM-00001" || CurrentCompany.Firmnumber == "VCO-000001" || CurrentCompany.Firmnumber == "SRC-000001" || CurrentCompany.Firmnumber == "SRS-000001" || CurrentCompany.Firmnumber == "LKP-000002" || CurrentCompany.Firmnumber == "ICC-000001" || CurrentCompany.Firmnumber == "IND-000001" || CurrentCompany.Firmnumber == "INC-000001" || CurrentCompany.Firmnumber == "GEPL-00001" || CurrentCompany.Firmnumber == "ACPL-00001" || CurrentCompany.Firmnumber == "GEPLFIN-01")
            {
                MessageHelper.Show("Record Modification has been disabled at your End.", "Client Modification");
            }
            else
            {

                // With no client, only the code box is opened for input; the mode's fields stay
                // locked.
                if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                {
                    IsReadOnlyControls(true);
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
                    {
                        if (this.txtClientcode != null)
                            this.txtClientcode.Focus();

                    }));
                    txtClientcode.IsReadOnly = false;
                    txtClientcode.IsEnabled = true;
                    return;
                }
                IsReadOnlyControls(false);
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getMasterDetailsCompleted += new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
                // Master details feed the split-mode combo boxes through
                // mClient_getMasterDetailsCompleted.
                mClient.getMasterDetailsAsync(32);
                mClient.getGroupMasterDetailCompleted += new EventHandler<MasterProxy.getGroupMasterDetailCompletedEventArgs>(mClient_getGroupMasterDetailCompleted);
                // Uses the two-argument overload with an empty option name, unlike the
                // constructor's request, which passes tcoptname. Both replies use the same
                // handler.
                mClient.getGroupMasterDetailAsync("", "");

                if (grdRefMaster.ItemsSource == null || grdRefMaster.VisibleRowCount == 0)
                {
                    List<getReferenceMasterSC> ilist = new List<getReferenceMasterSC>();
                    CreateRow();

                }
            }
        }
        #region grid

        /// <summary>
        /// Scans visible rows from the top and moves focus to the first row whose ReferredCode is
        /// blank, cancelling that row's edit. With rows 0 and 1 filled and row 2 blank, focus jumps
        /// to row 2. When no row is blank, focus stays where the user put it.
        /// </summary>
        void grdRefMaster_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            int j;
            for (j = 0; j <= grdRefMaster.VisibleRowCount - 1; j++)
            {

                var _getval = grdRefMaster.GetCellValue(j, "ReferredCode");
                if (_getval == null || string.IsNullOrWhiteSpace(_getval.ToString()))
                {
                    this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                    grVWRefMaster.FocusedRowHandle = j;
                    grVWRefMaster.CancelRowEdit();
                    break;
                }
            }
        }
        /// <summary>
        /// When an editor closes on a focused row whose ReferredCode is blank, or a ReferredCode
        /// editor closes with a null value, it reopens the editor on ReferredCode. A null cell
        /// value skips both tests.
        /// </summary>
        void grVWRefMaster_HiddenEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
        {
            var _getval = grdRefMaster.GetFocusedRowCellValue("ReferredCode");
            if (_getval != null && (e.Column.FieldName == "ReferredCode" && e.Value == null || string.IsNullOrWhiteSpace(_getval.ToString())))
            {
                this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                grVWRefMaster.ShowEditor();
            }
        }
        #endregion grid
        /// <summary>
        /// Copies the active mode's fields into splitmodify, turning blank text into a single
        /// space. When the role check allowed saving, it sends the record with setTerm using the
        /// Update action. Otherwise it shows the no-rights message and cancels the CRUD
        /// transaction.
        /// </summary>
        public void btnSave_Click(object sender, BasicButtonArgs e)
        {
            // Both objects go to setTermAsync as null.
            TerminalEntity terminaldetails = null;
            LoginMessageMaster Messages = null;
            string checkclientcode = "";
            if (tcoptname == "brclisplit2801")
            {
                splitmodify.PANGIR = string.IsNullOrWhiteSpace(txtPanCard.Text) ? " " : txtPanCard.Text;
                splitmodify.CLIENTCODE = string.IsNullOrWhiteSpace(txtClientcode.Text) ? " " : txtClientcode.Text;
                splitmodify.CGENDER = string.IsNullOrWhiteSpace(cbcGender.Text) ? " " : cbcGender.Text;
                splitmodify.CMARITALSTATUS = string.IsNullOrWhiteSpace(cbcMarital.Text) ? " " : cbcMarital.Text;
                splitmodify.CUCCCLIENTCATEGORY = string.IsNullOrWhiteSpace(cbcUccCategory.Text) ? " " : cbcUccCategory.Text;
                splitmodify.CUCCSERVICEREQUIRED = string.IsNullOrWhiteSpace(cbcUccService.Text) ? " " : cbcUccService.Text;
                splitmodify.CFATHERHUSBANDNAME = string.IsNullOrWhiteSpace(txtFirstName.Text) ? " " : txtFirstName.Text;
                // Nationality and occupation are taken from the selected items' codes, not their
                // display text. With no selection, nationality becomes a space and occupation an
                // empty string.
                splitmodify.CNATIONALITYCODE = (cbcNationality.SelectedItem == null) ? " " : (cbcNationality.SelectedItem as getNationilitylookupSC).Cnationalitycode;
                splitmodify.COCCUPATION = (leOccupation.SelectedItem == null) ? "" : (leOccupation.SelectedItem as getKraOccupationSC).Coccupationcode;
                
                // Only this branch creates a new proxy. The grouping branch sends through
                // whichever proxy the last load left in mClient.
                mClient = ServiceFactory.CreateMasterClient();
                List<getReferenceMasterSC> refendptgroup = this.grdRefMaster.ItemsSource as List<getReferenceMasterSC>;
                splitmodify.icreferredcode = string.Empty;
                if (refendptgroup != null)
                {
                    foreach (getReferenceMasterSC item in refendptgroup)
                    {
                        // The referred codes are joined with "~" after each one, in grid order.
                        // For example, codes A and B give "A~B~". The field is reset before each
                        // save, so earlier saves do not carry over.
                        splitmodify.icreferredcode += item.ReferredCode + "~";
                    }
                }
            }
            else
            {
                // The client code is sent exactly as typed, even when blank, unlike the other
                // grouping fields.
                splitmodify.CLIENTCODE = txtClientcode.Text;
                splitmodify.CRELATIONSHIPCODE = string.IsNullOrWhiteSpace(leRelationship.Text) ? " " : leRelationship.Text;
                splitmodify.FAMILY = string.IsNullOrWhiteSpace(leFamily.Text) ? " " : leFamily.Text;
                splitmodify.SUBGROPCODE = string.IsNullOrWhiteSpace(leSubFamily.Text) ? " " : leSubFamily.Text;
                splitmodify.CCURDEALERCODE = string.IsNullOrWhiteSpace(leCurrDealer.Text) ? " " : leCurrDealer.Text;
                splitmodify.DEALERCODE = string.IsNullOrWhiteSpace(leDealer.Text) ? " " : leDealer.Text;
                splitmodify.CTEAMLEADER = string.IsNullOrWhiteSpace(leTeamleader.Text) ? " " : leTeamleader.Text;
                splitmodify.CINTRODUCERCODE = string.IsNullOrWhiteSpace(leIntroducer.Text) ? " " : leIntroducer.Text;
                splitmodify.CINVESTORGROUP = string.IsNullOrWhiteSpace(leInvestorCode.Text) ? " " : leInvestorCode.Text;
                splitmodify.CREFERREDBY = string.IsNullOrWhiteSpace(txtrefby.Text) ? " " : txtrefby.Text;
                // The checkbox maps to Y when checked and N when unchecked or indeterminate.
                splitmodify.CPOSTMARGINTOMARGINACCOUNT = chkmarginaccount.IsChecked == true ? "Y" : "N";
                splitmodify.CREALFAMILYCODE = string.IsNullOrWhiteSpace(leRealFamily.Text) ? " " : leRealFamily.Text;

            }
            // Handler attachment and the call happen only when saving is allowed, so a refused
            // save leaves no handler behind.
            if (lSaveEnable)
            {
                mClient.setTermCompleted += new EventHandler<MasterProxy.setTermCompletedEventArgs>(mClient_setTermCompleted);
                mClient.setTermAsync(terminaldetails, "Update", tcoptname, splitmodify, Messages);
            }
            else
            {
                MessageHelper.Show("You do not have rights to Access this Option", "Client Modification");
                crud.CancelTransaction();
            }
        }
        /// <summary>
        /// Adds the radio handler, rebuilds the search columns and opens the dialog modally. The
        /// radio handler is added again on every search click.
        /// </summary>
        public void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            gcSearch.RadioButtonChecked += new EventHandler(gcsearch_RadioButtonChecked);
            GridColumnGenerator();
            gcSearch.ShowDialog();
        }
        /// <summary>
        /// Uses the clicked radio button's content as the search filter, with All mapped to
        /// Refresh. It requests search option 58 with 2801 on a fresh proxy, and the rows arrive in
        /// mClient_getSearchMasterCompleted.
        /// </summary>
        void gcsearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string sTempTable = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
                int iOption = 58;
                if (sTempTable == "All")
                {
                    sTempTable = "Refresh";
                }
                mClient = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                mClient.getSearchMasterCompleted += new EventHandler<MasterProxy.getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                mClient.getSearchMasterAsync(iOption, sTempTable, 2801, "", null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// In Inserted or Updated state, stores the chosen nationality code in splitmodify. In
        /// split mode, Save sets it again from the current selection.
        /// </summary>
        private void cbcNationality_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {
                    splitmodify.CNATIONALITYCODE = (cbcNationality.SelectedItem as getNationilitylookupSC).Cnationalitycode;

                }
            }
        }
        /// <summary>
        /// In Inserted or Updated state, copies the editor's text into the description of the first
        /// entry of the occupation list when a value was chosen.
        /// </summary>
        private void leOccupation_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {
                    if (e.EditValue != null)
                        KRADetails1Context[0].Coccupationdesc = leOccupation.Text;

                }
            }

        }
        /// <summary>
        /// In Inserted or Updated state, copies the selected occupation's code into the first entry
        /// of the occupation list.
        /// </summary>
        private void leOccupation_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {

                    LookUpEdit item = sender as LookUpEdit;
                    if (item.SelectedItem != null)
                    {
                        KRADetails1Context[0].Coccupationcode = (item.SelectedItem as getKraOccupationSC).Coccupationcode;
                    }
                }
            }
        }


        /// <summary>
        /// Requires a typed client code. It then clears the current mode's fields before loading,
        /// so values from the last client do not remain while the new replies arrive.
        /// </summary>
        private void navCrudOK_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
                MessageHelper.Show("Please Enter Client Code", "Message Box", this.txtClientcode);
            else
            {
                ClearControl();
                Filldata(txtClientcode.Text);
            }
        }

        /// <summary>
        /// Adds a reference row only while editing; CreateRow's twenty-row cap still applies.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {
                    CreateRow();
                }
            }
        }

        /// <summary>
        /// Only while editing, and after a Yes answer, deletes the focused row from the grid view
        /// and refreshes. Row numbers already given to the other rows are not renumbered.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            if (CurrCRUDState != null)
            {
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {
                    ErrorWindow.Result selres = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
                    if (selres == ErrorWindow.Result.Yes)
                    {
                        getReferenceMasterSC temprow = (getReferenceMasterSC)this.grdRefMaster.SelectedItem;
                        this.grVWRefMaster.DeleteRow(this.grVWRefMaster.FocusedRowHandle);
                        this.grdRefMaster.RefreshRow(this.grVWRefMaster.FocusedRowHandle);
                        this.grdRefMaster.RefreshData();
                    }
                }
            }
        }

        /// <summary>
        /// When a ReferredCode edit ends with empty text, it cancels the row edit and returns to
        /// that column. A null value skips the check.
        /// </summary>
        private void Crefcode_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (CurrCRUDState != null && e.Value != null)
            {
                if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                {
                    string _clientcode = Convert.ToString(e.Value);
                    int _clientcodechk = _clientcode.Length;
                    if (_clientcodechk == 0)
                    {
                        this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredCode"];
                        grVWRefMaster.CancelRowEdit();
                    }
                }

            }

        }

        /// <summary>
        /// Looks up the new code in the code column's lookup list, copies its name into the
        /// selected row's ReferredName and moves to that column. A code with no match leaves the
        /// name unchanged. This relies on the lookup settings set in the group master reply.
        /// </summary>
        private void grVWRefMaster_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            var source = (grdRefMaster.Columns[1].EditSettings as LookUpEditSettings).ItemsSource as List<getReferenceCodeSC>;
            if (e.Value != null)
            {
                var _getval = e.Value.ToString();
                var product = source.Where(j => j.ReferredCode == _getval);
                if (product.ToList().Count > 0)
                {
                    string _name = product.FirstOrDefault().ReferredName.ToString();
                    getReferenceMasterSC _temprow = this.grdRefMaster.SelectedItem as getReferenceMasterSC;
                    _temprow.ReferredName = product.FirstOrDefault().ReferredName.ToString();
                    this.grdRefMaster.CurrentColumn = this.grdRefMaster.Columns["ReferredName"];
                }
            }
        }

        /// <summary>
        /// Pressing Enter in a ReferredName cell while editing adds the next row, so codes can be
        /// entered one after another.
        /// </summary>
        private void grVWRefMaster_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if ((CurrCRUDState == "Inserted" || CurrCRUDState == "Updated") && grdRefMaster.IsValidRowHandle(grVWRefMaster.FocusedRowHandle) && e.KeyEventArgs.Key == Key.Enter && grdRefMaster.CurrentColumn.FieldName == "ReferredName")
            {
                CreateRow();
            }
        }

        private void txtClientcode_Validate(object sender, ValidationEventArgs e)
        {
        }

        #endregion Events
        /// <summary>
        /// Clears the family name, then fills it from the first family whose code equals the value
        /// chosen in the popup.
        /// </summary>
        private void leFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            txtFamilyName.Text = string.Empty;
            if (_getSortFamily != null && e.EditValue != null)
            {
                if (leFamily != null && !string.IsNullOrWhiteSpace(e.EditValue.ToString()))
                {
                    var ie = _getSortFamily.Where(i => i.Familycode == e.EditValue.ToString());
                    txtFamilyName.Text = ie.FirstOrDefault().Familyname != null ? ie.FirstOrDefault().Familyname : string.Empty;
                }
            }
        }

        /// <summary>
        /// Runs on any value change, including when the getTerm reply sets the text, so loaded
        /// codes get their names too. Blank text leaves the previous name in place.
        /// </summary>
        private void leFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leFamily.Text))
            {
                txtFamilyName.Text = string.Empty;
                if (_getSortFamily != null && _getSortFamily.Count > 0)
                {
                    var ie = _getSortFamily.Where(j => j.Familycode == leFamily.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        txtFamilyName.Text = ie.FirstOrDefault().Familyname != null ? ie.FirstOrDefault().Familyname : string.Empty;
                }
            }
        }

        /// <summary>
        /// Sub-family version of the popup lookup. It acts only when the lookup text is non-blank,
        /// a value was chosen and the list has entries.
        /// </summary>
        private void leSubFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leSubFamily.Text))
            {
                txtSubFamilyName.Text = string.Empty;
                if (_getSortSubFamily != null)
                {
                    if (e.EditValue != null)
                        if (_getSortSubFamily.Count > 0)
                        {
                            var ie = _getSortSubFamily.Where(i => i.CSubFamilycode == e.EditValue.ToString()).ToList();
                            if (ie.Count > 0)
                            {
                                txtSubFamilyName.Text = ie.FirstOrDefault().CSubFamilyname != null ? ie.FirstOrDefault().CSubFamilyname : string.Empty;
                            }
                        }
                }
            }
        }

        /// <summary>
        /// Refreshes the sub-family name whenever the code changes. An unknown code clears the
        /// name, and blank text leaves it as it was.
        /// </summary>
        private void leSubFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leSubFamily.Text))
            {
                txtSubFamilyName.Text = string.Empty;
                if (_getSortSubFamily != null && _getSortSubFamily.Count != 0)
                {
                    var ie = _getSortSubFamily.Where(j => j.CSubFamilycode == leSubFamily.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        txtSubFamilyName.Text = ie.FirstOrDefault().CSubFamilyname != null ? ie.FirstOrDefault().CSubFamilyname : string.Empty;
                }
            }
        }

        /// <summary>
        /// Dealer popup lookup. An unknown code leaves the name empty; blank lookup text leaves the
        /// old name.
        /// </summary>
        private void leDealer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leDealer.Text))
            {
                txtDealerName.Text = string.Empty;
                if (_getSortDealer != null)
                {
                    var ie = _getSortDealer.Where(d => d.CDealercode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        txtDealerName.Text = ie.FirstOrDefault().CDealername != null ? ie.FirstOrDefault().CDealername : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Keeps the dealer name in step with the code on every change, including codes set by a
        /// record load.
        /// </summary>
        private void leDealer_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leDealer.Text))
            {
                txtDealerName.Text = string.Empty;
                if (_getSortDealer != null)
                {
                    var ie = _getSortDealer.Where(j => j.CDealercode == leDealer.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        txtDealerName.Text = ie.FirstOrDefault().CDealername != null ? ie.FirstOrDefault().CDealername : string.Empty;
                }
            }
        }

        /// <summary>
        /// Team leader popup lookup. It runs only when the list has entries and the text is
        /// non-blank.
        /// </summary>
        private void leTeamleader_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leTeamleader.Text))
            {
                txtTeamleadername.Text = string.Empty;
                if (_getSortTeamleader != null && _getSortTeamleader.Count != 0)
                {
                    var ie = _getSortTeamleader.Where(j => j.CTeamleadercode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        txtTeamleadername.Text = ie.FirstOrDefault().CTeamleadername != null ? ie.FirstOrDefault().CTeamleadername : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Refreshes the team leader name from the list whenever the code changes. An unknown code
        /// clears the name.
        /// </summary>
        private void leTeamleader_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leTeamleader.Text))
            {
                txtTeamleadername.Text = string.Empty;
                if (leTeamleader != null)
                {
                    if (_getSortTeamleader != null && _getSortTeamleader.Count != null)
                    {
                        var ie = _getSortTeamleader.Where(j => j.CTeamleadercode == leTeamleader.Text.ToString()).ToList();
                        if (ie.Count > 0)
                            txtTeamleadername.Text = ie.FirstOrDefault().CTeamleadername != null ? ie.FirstOrDefault().CTeamleadername : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Introducer name refresh on any code change. An empty list leaves the name cleared.
        /// </summary>
        private void leIntroducer_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leIntroducer.Text))
            {
                txtIntroducerName.Text = string.Empty;
                if (_getSortIntroducer != null && _getSortIntroducer.Count != 0)
                {
                    var ie = _getSortIntroducer.Where(j => j.CIntroducercode == leIntroducer.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        txtIntroducerName.Text = ie.FirstOrDefault().CIntroducername != null ? ie.FirstOrDefault().CIntroducername : string.Empty;
                }
            }
        }

        /// <summary>
        /// Relationship popup lookup. It matches on the value chosen in the popup rather than on
        /// the editor text.
        /// </summary>
        private void leRelationship_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leRelationship.Text))
            {
                txtRelationship.Text = string.Empty;
                if (_getSortRelation != null)
                {
                    var ie = _getSortRelation.Where(r => r.CRelationshipcode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        txtRelationship.Text = ie.FirstOrDefault().CRelationshipname != null ? ie.FirstOrDefault().CRelationshipname : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Keeps the relationship name in step with the code after loads and edits.
        /// </summary>
        private void leRelationship_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leRelationship.Text))
            {
                txtRelationship.Text = string.Empty;
                if (_getSortRelation != null && _getSortRelation.Count > 0)
                {
                    var ie = _getSortRelation.Where(j => j.CRelationshipcode == leRelationship.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        txtRelationship.Text = ie.FirstOrDefault().CRelationshipname != null ? ie.FirstOrDefault().CRelationshipname : string.Empty;
                }
            }
        }

        /// <summary>
        /// Investor group popup lookup. An unknown code leaves the name empty.
        /// </summary>
        private void leInvestorCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leInvestorCode.Text))
            {
                txtInvestorName.Text = string.Empty;
                if (_getSortInvestor != null)
                {
                    var ie = _getSortInvestor.Where(j => j.CInvestorcode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        txtInvestorName.Text = ie.FirstOrDefault().CInvestorname != null ? ie.FirstOrDefault().CInvestorname : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Investor group name refresh on any code change, including codes set by a record load.
        /// </summary>
        private void leInvestorCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leInvestorCode.Text))
            {
                txtInvestorName.Text = string.Empty;
                if (_getSortInvestor != null && _getSortInvestor.Count > 0)
                {
                    var ie = _getSortInvestor.Where(j => j.CInvestorcode == leInvestorCode.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        txtInvestorName.Text = ie.FirstOrDefault().CInvestorname != null ? ie.FirstOrDefault().CInvestorname : string.Empty;
                }
            }
        }

        /// <summary>
        /// Current dealer name refresh on code change. It uses the separate current-dealer list,
        /// not the dealer list.
        /// </summary>
        private void leCurrDealer_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leCurrDealer.Text))
            {
                CCurtxtDealerName.Text = string.Empty;
                if (_getSortCurDealer != null && _getSortCurDealer.Count > 0)
                {
                    var ie = _getSortCurDealer.Where(j => j.CurDealercode == leCurrDealer.Text.ToString()).ToList();
                    if (ie.Count > 0)
                        CCurtxtDealerName.Text = ie.FirstOrDefault().CurDealername != null ? ie.FirstOrDefault().CurDealername : string.Empty;
                }
            }
        }

        /// <summary>
        /// Real family name refresh on code change. Blank text keeps the previous name.
        /// </summary>
        private void leRealFamily_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leRealFamily.Text))
            {
                CCurtxtRealFamily.Text = string.Empty;
                if (_getSortRealFamily != null && _getSortRealFamily.Count > 0)
                {
                    var ie = _getSortRealFamily.Where(j => j.CRealFamilycode == leRealFamily.Text.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        CCurtxtRealFamily.Text = ie.FirstOrDefault().CRealFamilyname != null ? ie.FirstOrDefault().CRealFamilyname : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Current dealer popup lookup. It acts only when the list has entries.
        /// </summary>
        private void leCurrDealer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leCurrDealer.Text))
            {
                CCurtxtDealerName.Text = string.Empty;
                if (_getSortCurDealer != null && _getSortCurDealer.Count > 0)
                {
                    var ie = _getSortCurDealer.Where(j => j.CurDealercode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        CCurtxtDealerName.Text = ie.FirstOrDefault().CurDealername != null ? ie.FirstOrDefault().CurDealername : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Real family popup lookup, matched on the value chosen in the popup.
        /// </summary>
        private void leRealFamily_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leRealFamily.Text))
            {
                CCurtxtRealFamily.Text = string.Empty;
                if (_getSortRealFamily != null && _getSortRealFamily.Count > 0)
                {
                    var ie = _getSortRealFamily.Where(j => j.CRealFamilycode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        CCurtxtRealFamily.Text = ie.FirstOrDefault().CRealFamilyname != null ? ie.FirstOrDefault().CRealFamilyname : string.Empty;
                    }
                }
            }
        }

        /// <summary>
        /// Introducer popup lookup. It acts only when the lookup text is non-blank and the list has
        /// entries.
        /// </summary>
        private void leIntroducer_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(leIntroducer.Text))
            {
                txtIntroducerName.Text = string.Empty;
                if (_getSortIntroducer != null && _getSortIntroducer.Count > 0)
                {
                    var ie = _getSortIntroducer.Where(j => j.CIntroducercode == e.EditValue.ToString()).ToList();
                    if (ie.Count > 0)
                    {
                        txtIntroducerName.Text = ie.FirstOrDefault().CIntroducername != null ? ie.FirstOrDefault().CIntroducername : string.Empty;
                    }
                }
            }
        }

        #region IDeclare Members
        /// <summary>
        /// The title follows the mode: brclisplit2802 gives Grouping Details, and any other option
        /// gives General Split Modification.
        /// </summary>
        public string GetTitle()
        {
            if (tcoptname == "brclisplit2802")
            {
                return "Grouping Details";
            }
            else
            {
                return "General Split Modification";
            }
        }

        /// <summary>
        /// The client code box gets focus first, since every load starts from a client code.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return this.txtClientcode;
            }
        }

        #endregion
        #region IDisposable Members
        /// <summary>
        /// Aborts the master proxy and detaches its handlers, then unhooks the editors' handlers
        /// and drops references to controls, lookup lists and the shared record. Detaching with new
        /// delegate instances still works, because delegates compare equal when their target and
        /// method match.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Abort comes first, so a reply still in flight does not reach the handlers
                // detached below.
                mClient.Abort();
                mClient.getMasterDetailsCompleted -= new EventHandler<MasterProxy.getMasterDetailsCompletedEventArgs>(mClient_getMasterDetailsCompleted);
                mClient.getGroupingDetailsCompleted -= new EventHandler<MasterProxy.getGroupingDetailsCompletedEventArgs>(mClient_getGroupingDetailsCompleted);
                mClient.getGroupMasterDetailCompleted -= new EventHandler<MasterProxy.getGroupMasterDetailCompletedEventArgs>(mClient_getGroupMasterDetailCompleted);
                mClient.getSearchMasterCompleted -= new EventHandler<MasterProxy.getSearchMasterCompletedEventArgs>(mClient_getSearchMasterCompleted);
                mClient = null;
            }

            if (leFamily != null)
            {
                leFamily.EditValueChanged -= new EditValueChangedEventHandler(leFamily_EditValueChanged);
                leFamily.PopupClosed -= new ClosePopupEventHandler(leFamily_PopupClosed);
                leFamily.ItemsSource = null;
                txtFamilyName = null;
                leFamily = null;
            }

            if (leDealer != null)
            {
                leDealer.EditValueChanged -= new EditValueChangedEventHandler(leDealer_EditValueChanged);
                leDealer.PopupClosed -= new ClosePopupEventHandler(leDealer_PopupClosed);
                leDealer.ItemsSource = null;
                txtDealerName = null;
                leDealer = null;
            }

            if (leIntroducer != null)
            {
                leIntroducer.EditValueChanged -= new EditValueChangedEventHandler(leIntroducer_EditValueChanged);
                leIntroducer.PopupClosed -= new ClosePopupEventHandler(leIntroducer_PopupClosed);
                leIntroducer.ItemsSource = null;
                txtIntroducerName = null;
                leIntroducer = null;
            }

            if (leSubFamily != null)
            {
                leSubFamily.EditValueChanged -= new EditValueChangedEventHandler(leSubFamily_EditValueChanged);
                leSubFamily.PopupClosed -= new ClosePopupEventHandler(leSubFamily_PopupClosed);
                leSubFamily.ItemsSource = null;
                txtSubFamilyName = null;
                leSubFamily = null;
            }

            if (leInvestorCode != null)
            {
                leInvestorCode.EditValueChanged -= new EditValueChangedEventHandler(leInvestorCode_EditValueChanged);
                leInvestorCode.PopupClosed -= new ClosePopupEventHandler(leInvestorCode_PopupClosed);
                leInvestorCode.ItemsSource = null;
                txtInvestorName = null;
                leInvestorCode = null;
            }

            if (leTeamleader != null)
            {
                leTeamleader.EditValueChanged -= new EditValueChangedEventHandler(leTeamleader_EditValueChanged);
                leTeamleader.PopupClosed -= new ClosePopupEventHandler(leTeamleader_PopupClosed);
                leTeamleader.ItemsSource = null;
                txtTeamleadername = null;
                leTeamleader = null;
            }

            if (leRelationship != null)
            {
                leRelationship.EditValueChanged -= new EditValueChangedEventHandler(leRelationship_EditValueChanged);
                leRelationship.PopupClosed -= new ClosePopupEventHandler(leRelationship_PopupClosed);
                txtRelationship = null;
                leRelationship = null;
            }

            if (cbcGender != null)
            {
                cbcGender.ItemsSource = null;
                cbcGender = null;
            }
            if (cbcMarital != null)
            {
                cbcMarital.ItemsSource = null;
                cbcMarital = null;
            }

            if (cbcNationality != null)
            {
                cbcNationality.PopupClosed -= new ClosePopupEventHandler(cbcNationality_PopupClosed);
                cbcNationality.ItemsSource = null;
                cbcNationality = null;
            }

            if (cbcUccCategory != null)
            {
                cbcUccCategory.ItemsSource = null;
                cbcUccCategory = null;
            }

            if (cbcUccService != null)
            {
                cbcUccService.ItemsSource = null;
                cbcUccService = null;
            }

            if (leOccupation != null)
            {
                leOccupation.PopupClosed -= new ClosePopupEventHandler(leOccupation_PopupClosed);
                leOccupation.SelectedIndexChanged -= new RoutedEventHandler(leOccupation_SelectedIndexChanged);
                leOccupation.ItemsSource = null;
                leOccupation = null;
            }
            // Drops the layout groups together with the other control references.
            lyg1 = lyg2 = lyg3 = lyg4 = lyggroupingdetails = lygref = lygsplitmodify = lygtel = null;
            lymargineacc = null;
            _getSortFamily = null;
            _getSortCurDealer = null;
            _getSortDealer = null;
            _getSortIntroducer = null;
            _getSortInvestor = null;
            _getSortRelation = null;
            _getSortSubFamily = null;
            _getSortTeamleader = null;
            splitmodify = null;
            CCurtxtDealerName = cstdnocor = ctxtNoDirectors = nisdnocor = Networth = null;
            chkmarginaccount = null;
            CurrCRUDState = tcoptname = null;
            _static = null;
            gcSearch = null;
            Crefcode = null;
            crud = null;
            // Detaches the delete-row handler before dropping the item.
            deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            deleteRowItem = null;

            grdColumnGenerate = null;
            navCrudOK = null;
            txtFirstName = txtPanCard = txtrefby = txtUidAadhar = null;
            // The client code box is unhooked from its validation handler only when it still
            // exists.
            if (txtClientcode != null)
            {
                txtClientcode.Validate -= new ValidateEventHandler(txtClientcode_Validate);
                txtClientcode = null;
            }
        }

        #endregion IDisposable Members
    }
}
