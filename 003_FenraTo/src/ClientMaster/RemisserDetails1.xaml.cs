/*
 * Code-behind for a form that edits one RemissierDetail1SC record bound to LayoutRoot's
 * DataContext, with four sub-broker slots that each hold a lookup code, a name, four rates, four
 * type combos and a volume code. getRecord asks the master service for the record, and its
 * completion handler installs the record and, outside insert or update, fills each lookup with
 * only the stored code. AddClick for "Inserted" or "Updated" calls GetSubBrokerDetails, which
 * loads two candidate lists: slots 1 and 2 share the first and slots 3 and 4 share the second. The
 * popup-closed, edit-value-changed and selection handlers copy the chosen code into the record,
 * fill the name from the matching list and lock or unlock that slot's editors. _MasterProxy is
 * replaced by each request, and validstring is shared by the rate validation and the jobbing-rate
 * LostFocus handlers. Dispose aborts the proxy, detaches handlers and nulls the controls, so it
 * has to be the last call made on an instance.
 */
using AppControls;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Grid;
using FenraTo;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.ClientMaster.Helper;

namespace FenraTo.ClientMaster
{
    public partial class RemisserDetails1 : BaseControl, IBaseControl
    {
        #region Global Variable Declaration
        /// <summary>
        /// The running application object; its lcLicVal decides whether the slot-1 lookup takes
        /// focus after candidates load, and which control DefaultFocusableControl returns.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Each request method overwrites this with a fresh client from ServiceFactory, so
        /// completion handlers and Dispose act on the client created last; a client from an earlier
        /// overlapping request is no longer referenced here.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Candidate list for slots 1 and 2, taken from the first container of the sub-broker
        /// result; both slots resolve names against it. In view mode CreateViewOnlySubBrokerList
        /// replaces it with a one-item list holding the stored slot-1 code.
        /// </summary>
        List<ClientDetailSC> _GetSubBrok1 = new List<ClientDetailSC>();
        /// <summary>
        /// Candidate list for slots 3 and 4, taken from the second container of the sub-broker
        /// result; in view mode it becomes a one-item list holding the stored slot-3 code.
        /// </summary>
        List<ClientDetailSC> _GetSubBrok3 = new List<ClientDetailSC>();
        /// <summary>
        /// False after Text_Validate has reported a rate above 100; while false, further over-100
        /// messages and the jobbing-rate defaulting on LostFocus are both suppressed, until a value
        /// of 100 or less sets it back to true.
        /// </summary>
        bool validstring = true;
        /// <summary>
        /// Holds the Branchcode of the first entry of the first candidate list after each
        /// successful load; it keeps its earlier value when that list is empty.
        /// </summary>
        string _OldBranchCode = string.Empty;
        #endregion

        /// <summary>
        /// Binds an empty record at once, so RemissierDetail1Context is not null and the editors
        /// have a source before any load completes.
        /// </summary>
        public RemisserDetails1()
        {
            InitializeComponent();
            this.RemissierDetail1Context = new RemissierDetail1SC();
        }

        #region Events
        /// <summary>
        /// Raised with the rule text of a segment box as the sender argument instead of this
        /// control, so a subscriber reads the text by casting sender to string.
        /// </summary>
        public event EventHandler RemiExchZoom1;

        /// <summary>
        /// The record is stored only as LayoutRoot's DataContext. Assigning a new one rebinds every
        /// editor at once, and the getter returns whatever the layout currently binds, which is
        /// null after a load that returned no record.
        /// </summary>
        public RemissierDetail1SC RemissierDetail1Context
        {
            get { return (RemissierDetail1SC)this.LayoutRoot.DataContext; }
            set { this.LayoutRoot.DataContext = value; }
        }
        #endregion

        #region GetSubBrok Details
        /// <summary>
        /// Starts the asynchronous load of sub-broker candidates for a branch;
        /// _MasterProxy_getSubBrokerDetailsCompleted receives the result and detaches itself. This
        /// method does not set IsLoading, although the completion handler clears it.
        /// </summary>
        public void GetSubBrokerDetails(string cBranchcode)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            // The handler is attached before the async call starts, so the completion cannot
            // arrive with no subscriber.
            _MasterProxy.getSubBrokerDetailsCompleted += new EventHandler<getSubBrokerDetailsCompletedEventArgs>(_MasterProxy_getSubBrokerDetailsCompleted);
            _MasterProxy.getSubBrokerDetailsAsync(cBranchcode);
        }
        #endregion

        #region Add Click Event
        /// <summary>
        /// Prepares the form for a user action. "Inserted" or "Updated" first triggers a fresh
        /// candidate load, then the first character picks the mode: "I" gives an editable record
        /// with a far-future validity date, and "U" makes the record editable and locks each slot
        /// according to its code box. For example, "Updated" with code 1 filled and code 2 empty
        /// leaves code boxes 2 to 4 and slot-1 rates editable, and locks the slot-2 rates. Other
        /// actions change nothing beyond the reload.
        /// </summary>
        public void AddClick(string UserAction, string cBranchcode)
        {
            if (UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
            {
                GetSubBrokerDetails(cBranchcode);
            }
            // The action string must be non-empty here, because Substring(0, 1) throws on an empty
            // string.
            if (UserAction.Substring(0, 1) == "I")
            {
                // For an insert, a missing record is replaced by an empty one; an existing record
                // is kept and only its flag and date are changed.
                if (RemissierDetail1Context == null) RemissierDetail1Context = new RemissierDetail1SC();
                RemissierDetail1Context.IsReadOnly = false;
                // The day-first pattern is parsed with the en-GB culture, so the default validity
                // date is 31 December 2999.
                RemissierDetail1Context.dtvalidupto = DateTime.ParseExact("31/12/2999", "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                RemissierDetail1Context.IsReadOnly = false;
                // Slot 1 gates the form: code boxes 2 to 4 and the slot-1 rate editors are
                // editable only when slot 1 already has a code.
                if (!string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text))
                {
                    ctxtsubcode2.IsReadOnly = false;
                    ctxtsubcode3.IsReadOnly = false;
                    ctxtsubcode4.IsReadOnly = false;
                    SubBrok1ReadOnly(false);
                }
                else
                {
                    ctxtsubcode2.IsReadOnly = true;
                    ctxtsubcode3.IsReadOnly = true;
                    ctxtsubcode4.IsReadOnly = true;
                    SubBrok1ReadOnly(true);
                }
                // The rate editors of slots 2 to 4 follow their own code box, while the
                // editability of those code boxes was set from slot 1 above.
                if (!string.IsNullOrWhiteSpace(ctxtsubcode2.Text)) SubBrok2ReadOnly(false);
                else SubBrok2ReadOnly(true);
                if (!string.IsNullOrWhiteSpace(ctxtsubcode3.Text)) SubBrok3ReadOnly(false);
                else SubBrok3ReadOnly(true);
                if (!string.IsNullOrWhiteSpace(ctxtsubcode4.Text)) SubBrok4ReadOnly(false);
                else SubBrok4ReadOnly(true);
            }
        }
        #endregion
        #region get Transaction Record By ID

        /// <summary>
        /// Loads one record by number and client code; a null or empty client code does nothing. An
        /// empty record is bound before the request, so the previous record's values are not shown
        /// while the reply is pending. The reply is handled in
        /// _MasterProxy_getRemissierDetailsCompleted.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only when _TabContainer reports its tab as not
                // active.
                if (!_TabContainer.TabActive) IsLoading = true;
                RemissierDetail1Context = new RemissierDetail1SC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getRemissierDetailsCompleted += new EventHandler<getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);
                _MasterProxy.getRemissierDetailsAsync(RecordNo, Clientcode);
            }
        }
        #endregion

        #region SubBrok ReadOnly Details
        /// <summary>
        /// Locks or unlocks the nine slot-1 editors together: four rates, four type combos and the
        /// volume code. The three methods below do the same for slots 2, 3 and 4.
        /// </summary>
        private void SubBrok1ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate1.IsReadOnly = IsReadOnly;
            ctxtdelgrate1.IsReadOnly = IsReadOnly;
            ctxtfutrate1.IsReadOnly = IsReadOnly;
            ctxtoptionrate1.IsReadOnly = IsReadOnly;
            cbcjobbingtype1.IsReadOnly = IsReadOnly;
            cbcdeliverytype1.IsReadOnly = IsReadOnly;
            cbcfuttype1.IsReadOnly = IsReadOnly;
            cbcoptiontype1.IsReadOnly = IsReadOnly;
            ctxtVolbrok1.IsReadOnly = IsReadOnly;
        }
        private void SubBrok2ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate2.IsReadOnly = IsReadOnly;
            ctxtdelgrate2.IsReadOnly = IsReadOnly;
            ctxtfutrate2.IsReadOnly = IsReadOnly;
            ctxtoptionrate2.IsReadOnly = IsReadOnly;
            cbcjobbingtype2.IsReadOnly = IsReadOnly;
            cbcdeliverytype2.IsReadOnly = IsReadOnly;
            cbcfuttype2.IsReadOnly = IsReadOnly;
            cbcoptiontype2.IsReadOnly = IsReadOnly;
            ctxtVolbrok2.IsReadOnly = IsReadOnly;
        }
        private void SubBrok3ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate3.IsReadOnly = IsReadOnly;
            ctxtdelgrate3.IsReadOnly = IsReadOnly;
            ctxtfutrate3.IsReadOnly = IsReadOnly;
            ctxtoptionrate3.IsReadOnly = IsReadOnly;
            cbcjobbingtype3.IsReadOnly = IsReadOnly;
            cbcdeliverytype3.IsReadOnly = IsReadOnly;
            cbcfuttype3.IsReadOnly = IsReadOnly;
            cbcoptiontype3.IsReadOnly = IsReadOnly;
            ctxtVolbrok3.IsReadOnly = IsReadOnly;
        }
        private void SubBrok4ReadOnly(bool IsReadOnly)
        {
            ctxtjobbingrate4.IsReadOnly = IsReadOnly;
            ctxtdelgrate4.IsReadOnly = IsReadOnly;
            ctxtfutrate4.IsReadOnly = IsReadOnly;
            ctxtoptionrate4.IsReadOnly = IsReadOnly;
            cbcjobbingtype4.IsReadOnly = IsReadOnly;
            cbcdeliverytype4.IsReadOnly = IsReadOnly;
            cbcfuttype4.IsReadOnly = IsReadOnly;
            cbcoptiontype4.IsReadOnly = IsReadOnly;
            ctxtVolbrok4.IsReadOnly = IsReadOnly;
        }
        #endregion

        #region GetSubBrok for View Only
        /// <summary>
        /// Outside insert and update no candidate list is loaded, so each lookup gets a one-item
        /// list holding only the stored code, which lets the lookup display it. The item carries no
        /// name, and _GetSubBrok1 and _GetSubBrok3 are overwritten, so later name lookups for these
        /// slots find only the stored code. A null record or an "Inserted" or "Updated" state
        /// leaves the lookups unchanged.
        /// </summary>
        private void CreateViewOnlySubBrokerList(RemissierDetail1SC vSource)
        {
            if (vSource != null && UserAction.CrudState != "Inserted" && UserAction.CrudState != "Updated")
            {
                _GetSubBrok1 = new List<ClientDetailSC>();
                List<ClientDetailSC> _Brok2 = new List<ClientDetailSC>();
                _GetSubBrok3 = new List<ClientDetailSC>();
                List<ClientDetailSC> _Brok4 = new List<ClientDetailSC>();
                _GetSubBrok1.Add(new ClientDetailSC() { Clientcode = vSource.Csubrok11 });
                _Brok2.Add(new ClientDetailSC() { Clientcode = vSource.Csubrok12 });
                _GetSubBrok3.Add(new ClientDetailSC() { Clientcode = vSource.Subrok13 });
                _Brok4.Add(new ClientDetailSC() { Clientcode = vSource.Subrok14 });
                this.ctxtsubcode1.ItemsSource = _GetSubBrok1;
                this.ctxtsubcode2.ItemsSource = _Brok2;
                this.ctxtsubcode3.ItemsSource = _GetSubBrok3;
                this.ctxtsubcode4.ItemsSource = _Brok4;
            }
        }
        #endregion

        /// <summary>
        /// Sets the bound read-only flag on the current record; a record has to be bound, because a
        /// null context makes this line throw.
        /// </summary>
        public void IsReadOnly()
        {
            RemissierDetail1Context.IsReadOnly = true;
        }

        #region Validation
        /// <summary>
        /// Validate handler for the rate editors. A null or blank value is ignored. A value above
        /// 100 shows a message only when validstring is still true, and any value of 100 or less
        /// resets the flag. Example: 150 shows the message and clears the flag, 120 after it shows
        /// nothing, and 40 then restores the flag.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            Control c = (Control)sender;
            // The sender is cast to a TextEdit only so that the message can be anchored to the
            // editor that raised it.
            DevExpress.Xpf.Editors.TextEdit test = (DevExpress.Xpf.Editors.TextEdit)c;

            if (e.Value != null)
            {
                if (!string.IsNullOrWhiteSpace(e.Value.ToString()))
                {
                    // The value is converted to double before comparing, so text such as "100.5"
                    // counts as above 100.
                    double val = Convert.ToDouble(e.Value);
                    if (val > 100)
                    {
                        if (validstring)
                        {
                            AppControls.MessageHelper.Show("Sub Brokerage cannot bt Greater than 100%", "Message Box", test);

                            validstring = false;
                        }
                    }
                    else validstring = true;
                }
            }
        }
        #endregion

        #region SubBrok LostFocus Event
        /// <summary>
        /// On leaving the slot-1 jobbing rate with text present and no pending over-100 message,
        /// the jobbing rate is copied into each of the delivery, futures and option rates that is
        /// still zero, and non-zero rates are kept. Example: jobbing 0.5, delivery 0, futures 0.3,
        /// option 0 becomes delivery 0.5, futures 0.3, option 0.5. The jobbing value is read from
        /// the record, so it depends on the binding having pushed the edited value before this
        /// runs.
        /// </summary>
        private void ctxtjobbingrate1_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate1.Text))
            {
                RemissierDetail1Context.Deliveryrate11 = RemissierDetail1Context.Deliveryrate11 == 0.00 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Deliveryrate11;
                RemissierDetail1Context.Futuresrate11 = RemissierDetail1Context.Futuresrate11 == 0.00 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Futuresrate11;
                RemissierDetail1Context.Optionrate11 = RemissierDetail1Context.Optionrate11 == 0.00 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Optionrate11;
            }
        }
        /// <summary>
        /// Same defaulting as slot 1, applied to the slot-2 rate properties.
        /// </summary>
        private void ctxtjobbingrate2_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate2.Text))
            {
                RemissierDetail1Context.Deliveryrate12 = RemissierDetail1Context.Deliveryrate12 == 0.00 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Deliveryrate12;
                RemissierDetail1Context.Futuresrate12 = RemissierDetail1Context.Futuresrate12 == 0.00 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Futuresrate12;
                RemissierDetail1Context.Optionrate12 = RemissierDetail1Context.Optionrate12 == 0.00 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Optionrate12;
            }
        }
        /// <summary>
        /// Same defaulting as slot 1, applied to the slot-3 rate properties.
        /// </summary>
        private void ctxtjobbingrate3_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate3.Text))
            {
                RemissierDetail1Context.Deliveryrate13 = RemissierDetail1Context.Deliveryrate13 == 0.00 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Deliveryrate13;
                RemissierDetail1Context.Futuresrate13 = RemissierDetail1Context.Futuresrate13 == 0.00 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Futuresrate13;
                RemissierDetail1Context.Optionrate13 = RemissierDetail1Context.Optionrate13 == 0.00 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Optionrate13;
            }
        }
        /// <summary>
        /// Same defaulting as slot 1, applied to the slot-4 rate properties.
        /// </summary>
        private void ctxtjobbingrate4_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring && !string.IsNullOrWhiteSpace(ctxtjobbingrate4.Text))
            {
                RemissierDetail1Context.Deliveryrate14 = RemissierDetail1Context.Deliveryrate14 == 0.00 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Deliveryrate14;
                RemissierDetail1Context.Futuresrate14 = RemissierDetail1Context.Futuresrate14 == 0.00 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Futuresrate14;
                RemissierDetail1Context.Optionrate14 = RemissierDetail1Context.Optionrate14 == 0.00 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Optionrate14;
            }
        }
        #endregion

        #region SubBrok PopUp Close Event
        /// <summary>
        /// When the slot-1 lookup popup closes, the chosen code (empty if blank) goes into
        /// Csubrok11, and the code is searched in _GetSubBrok1. On a match the name is filled, and
        /// the slots are locked with rates zeroed only if both the box text and that name are
        /// blank; otherwise code boxes 2 to 4 and the slot-1 rates are unlocked. A code not found
        /// in the list updates only Csubrok11. A null edit value changes nothing.
        /// </summary>
        private void ctxtsubcode1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<ClientDetailSC> getDetails;
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Csubrok11 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (this.ctxtsubcode1 != null)
                {
                    // The match uses exact, case-sensitive string equality on Clientcode, and only
                    // the first match is used.
                    getDetails = _GetSubBrok1.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname1.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok11 = getDetails.FirstOrDefault().Clientcode;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                        {
                            RemissierDetail1Context.Jobbingrate11 = RemissierDetail1Context.Deliveryrate11 = RemissierDetail1Context.Futuresrate11 = RemissierDetail1Context.Optionrate11 = 0.00;
                            ctxtsubcode2.IsReadOnly = true;
                            ctxtsubcode3.IsReadOnly = true;
                            ctxtsubcode4.IsReadOnly = true;
                            SubBrok1ReadOnly(true);
                        }
                        else
                        {
                            ctxtsubcode2.IsReadOnly = false;
                            ctxtsubcode3.IsReadOnly = false;
                            ctxtsubcode4.IsReadOnly = false;
                            SubBrok1ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 2 works like slot 1 but resolves the name against _GetSubBrok1, the list it shares
        /// with slot 1, and locks or unlocks only the slot-2 rate editors; the other code boxes are
        /// not touched.
        /// </summary>
        private void ctxtsubcode2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<ClientDetailSC> getDetails;
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Csubrok12 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (this.ctxtsubcode2 != null)
                {
                    getDetails = _GetSubBrok1.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname2.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok12 = getDetails.FirstOrDefault().Clientcode;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                        {
                            RemissierDetail1Context.Jobbingrate12 = RemissierDetail1Context.Deliveryrate12 = RemissierDetail1Context.Futuresrate12 = RemissierDetail1Context.Optionrate12 = 0.00;
                            SubBrok2ReadOnly(true);
                        }
                        else
                        {
                            SubBrok2ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 3 works like slot 2, resolving the name against _GetSubBrok3 and toggling only the
        /// slot-3 rate editors.
        /// </summary>
        private void ctxtsubcode3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<ClientDetailSC> getDetails;

            if (e.EditValue != null)
            {
                RemissierDetail1Context.Subrok13 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (this.ctxtsubcode3 != null)
                {
                    getDetails = _GetSubBrok3.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname3.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok13 = getDetails.FirstOrDefault().Clientcode;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                        {
                            RemissierDetail1Context.Jobbingrate13 = RemissierDetail1Context.Deliveryrate13 = RemissierDetail1Context.Futuresrate13 = RemissierDetail1Context.Optionrate13 = 0.00;
                            SubBrok3ReadOnly(true);
                        }
                        else
                        {
                            SubBrok3ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 4 resolves its name against _GetSubBrok3, the list it shares with slot 3, and
        /// toggles only the slot-4 rate editors.
        /// </summary>
        private void ctxtsubcode4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            List<ClientDetailSC> getDetails;
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Subrok14 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (this.ctxtsubcode4 != null)
                {
                    getDetails = _GetSubBrok3.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname4.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok14 = getDetails.FirstOrDefault().Clientcode;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                        {
                            RemissierDetail1Context.Jobbingrate14 = RemissierDetail1Context.Deliveryrate14 = RemissierDetail1Context.Futuresrate14 = RemissierDetail1Context.Optionrate14 = 0.00;
                            SubBrok4ReadOnly(true);
                        }
                        else
                        {
                            SubBrok4ReadOnly(false);
                        }
                    }
                }
            }
        }
        #endregion

        #region Client Notes PopUp Close Event
        /// <summary>
        /// Copies the chosen note into the record; a null edit value keeps the previous note.
        /// </summary>
        private void CtxtClientnotes_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null) RemissierDetail1Context.cClientnotes = e.EditValue.ToString();
        }
        #endregion

        #region Business Rule Check
        /// <summary>
        /// When the futures rule box loses focus, non-empty text has to equal one of the five
        /// tokens exactly, or a message is shown; the text itself is left as typed. The
        /// non-short-circuit &amp; evaluates every comparison but gives the same result as
        /// &amp;&amp;. Example: "*BASE*" passes, and "*BASE* 10" is reported.
        /// </summary>
        private void ctxtfuturetrades_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtfuturetrades.Text))
            {
                if (!ctxtfuturetrades.Text.Equals("*BASE*") & !ctxtfuturetrades.Text.Equals("*FLOOR*")
                    & (!ctxtfuturetrades.Text.Equals("*BS+OR*")) & !ctxtfuturetrades.Text.Equals("*BSDED*") & (!ctxtfuturetrades.Text.Equals("*TO*")))
                {
                    AppControls.MessageHelper.Show("Business Rule should begin with *BASE* or *FLOOR* or *BS+OR* or *BSDED*  or *TO*", "Message Box", ctxtfuturetrades);
                }
            }
        }

        /// <summary>
        /// Same exact-token rule as the futures box, applied to the options rule text.
        /// </summary>
        private void ctxtoptiontrades_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtoptiontrades.Text))
            {
                if (!ctxtoptiontrades.Text.Equals("*BASE*") & !ctxtoptiontrades.Text.Equals("*FLOOR*")
                    & (!ctxtoptiontrades.Text.Equals("*BS+OR*")) & !ctxtoptiontrades.Text.Equals("*BSDED*") & (!ctxtoptiontrades.Text.Equals("*TO*")))
                {
                    AppControls.MessageHelper.Show("Business Rule should begin with *BASE* or *FLOOR* or *BS+OR* or *BSDED*  or *TO*", "Message Box", ctxtoptiontrades);
                }
            }
        }
        /// <summary>
        /// The cash rule has to start with "*" and either contain "*BASE*" anywhere or equal one of
        /// the other four tokens exactly. Examples: "*BASE*+2" passes, "X*BASE*" fails the leading
        /// "*" test, and "*FLOOR*2" fails because FLOOR is compared exactly.
        /// </summary>
        private void ctxtcashsegment_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtcashsegment.Text))
            {
                if (!ctxtcashsegment.Text.StartsWith(@"*") || (!ctxtcashsegment.Text.Contains(@"*BASE*")
                   & !ctxtcashsegment.Text.Equals("*FLOOR*") & (!ctxtcashsegment.Text.Equals("*BS+OR*")) & !ctxtcashsegment.Text.Equals("*BSDED*") & (!ctxtcashsegment.Text.Equals("*TO*"))))
                {
                    AppControls.MessageHelper.Show("Business Rule should begin with *BASE* or *FLOOR* or *BS+OR* or *BSDED*  or *GROSS*", "Message Box", ctxtcashsegment);
                }
            }
        }
        #endregion

        #region SubBrokercodeInsUpd
        /// <summary>
        /// Typed-entry path for slot 1, active only while CrudState is "Inserted" or "Updated".
        /// Non-blank text is stored in Csubrok11 at once; on a match in _GetSubBrok1 the code is
        /// replaced by the list's code and the name is filled, with a null name shown as empty.
        /// Because the outer test already requires text in the box, this handler in practice only
        /// takes the unlocking branch. Clearing the box leaves the earlier code, name and locks
        /// unchanged.
        /// </summary>
        private void ctxtsubcode1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // The non-short-circuit | evaluates both comparisons, with the same result as ||.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text))
                    {
                        RemissierDetail1Context.Csubrok11 = !string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text) ? this.ctxtsubcode1.Text : string.Empty;
                        if (this.ctxtsubcode1 != null && !string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text))
                        {
                            var getDetails = _GetSubBrok1.Where(j => j.Clientcode == this.ctxtsubcode1.Text.ToString()).ToList();
                            if (getDetails.Count > 0)
                            {
                                this.ctxtsubname1.Text = getDetails.FirstOrDefault().Clientname != null ? getDetails.FirstOrDefault().Clientname : string.Empty;
                                RemissierDetail1Context.Csubrok11 = getDetails.FirstOrDefault().Clientcode;
                                if (string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                                {
                                    RemissierDetail1Context.Jobbingrate11 = RemissierDetail1Context.Deliveryrate11 = RemissierDetail1Context.Futuresrate11 = RemissierDetail1Context.Optionrate11 = 0.00;
                                    ctxtsubcode2.IsReadOnly = true;
                                    ctxtsubcode3.IsReadOnly = true;
                                    ctxtsubcode4.IsReadOnly = true;
                                    SubBrok1ReadOnly(true);
                                }
                                else
                                {
                                    ctxtsubcode2.IsReadOnly = false;
                                    ctxtsubcode3.IsReadOnly = false;
                                    ctxtsubcode4.IsReadOnly = false;
                                    SubBrok1ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Typed-entry path for slot 2 in insert or update mode; it resolves against _GetSubBrok1
        /// and toggles only the slot-2 rate editors.
        /// </summary>
        private void ctxtsubcode2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(this.ctxtsubcode2.Text))
                    {
                        RemissierDetail1Context.Csubrok12 = !string.IsNullOrWhiteSpace(this.ctxtsubcode2.Text) ? this.ctxtsubcode2.Text : string.Empty;
                        if (this.ctxtsubcode2 != null)
                        {
                            var getDetails = _GetSubBrok1.Where(j => j.Clientcode == this.ctxtsubcode2.Text.ToString()).ToList();
                            if (getDetails.Count > 0)
                            {
                                this.ctxtsubname2.Text = getDetails.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Csubrok12 = getDetails.FirstOrDefault().Clientcode;
                                if (string.IsNullOrWhiteSpace(this.ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                                {
                                    RemissierDetail1Context.Jobbingrate12 = RemissierDetail1Context.Deliveryrate12 = RemissierDetail1Context.Futuresrate12 = RemissierDetail1Context.Optionrate12 = 0.00;
                                    SubBrok2ReadOnly(true);
                                }
                                else
                                {
                                    SubBrok2ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Typed-entry path for slot 3 in insert or update mode; it resolves against _GetSubBrok3
        /// and toggles only the slot-3 rate editors.
        /// </summary>
        private void ctxtsubcode3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(this.ctxtsubcode3.Text))
                    {
                        RemissierDetail1Context.Subrok13 = !string.IsNullOrWhiteSpace(this.ctxtsubcode3.Text) ? this.ctxtsubcode3.Text : string.Empty;
                        if (this.ctxtsubcode3 != null)
                        {
                            var getDetails = _GetSubBrok3.Where(j => j.Clientcode == this.ctxtsubcode3.Text.ToString()).ToList();
                            if (getDetails.Count > 0)
                            {
                                this.ctxtsubname3.Text = getDetails.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Subrok13 = getDetails.FirstOrDefault().Clientcode;
                                if (string.IsNullOrWhiteSpace(this.ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                                {
                                    RemissierDetail1Context.Jobbingrate13 = RemissierDetail1Context.Deliveryrate13 = RemissierDetail1Context.Futuresrate13 = RemissierDetail1Context.Optionrate13 = 0.00;
                                    SubBrok3ReadOnly(true);
                                }
                                else
                                {
                                    SubBrok3ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Typed-entry path for slot 4 in insert or update mode; it also resolves against
        /// _GetSubBrok3, the list shared with slot 3.
        /// </summary>
        private void ctxtsubcode4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(this.ctxtsubcode4.Text))
                    {
                        RemissierDetail1Context.Subrok14 = !string.IsNullOrWhiteSpace(this.ctxtsubcode4.Text) ? this.ctxtsubcode4.Text : string.Empty;
                        if (this.ctxtsubcode4 != null)
                        {
                            var getDetails = _GetSubBrok3.Where(j => j.Clientcode == this.ctxtsubcode4.Text.ToString()).ToList();
                            if (getDetails.Count > 0)
                            {
                                this.ctxtsubname4.Text = getDetails.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Subrok14 = getDetails.FirstOrDefault().Clientcode;
                                if (string.IsNullOrWhiteSpace(this.ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                                {
                                    RemissierDetail1Context.Jobbingrate14 = RemissierDetail1Context.Deliveryrate14 = RemissierDetail1Context.Futuresrate14 = RemissierDetail1Context.Optionrate14 = 0.00;
                                    SubBrok4ReadOnly(true);
                                }
                                else
                                {
                                    SubBrok4ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region Button Click
        /// <summary>
        /// Each check button raises RemiExchZoom1 with its own box's text, and a blank box raises
        /// nothing. The same pattern follows for the futures, options, Nifty, Bank and Stock boxes.
        /// </summary>
        private void btnCashCheck_Click(object sender, MouseButtonEventArgs e)
        {
            string _Exchtext = this.ctxtcashsegment.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void btnFutCheck_Click(object sender, MouseButtonEventArgs e)
        {
            string _Exchtext = this.ctxtfuturetrades.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void btnOptCheck_Click(object sender, MouseButtonEventArgs e)
        {
            string _Exchtext = this.ctxtoptiontrades.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void btnNiftyCheck_Click(object sender, MouseButtonEventArgs e)
        {
            string _Exchtext = this.ctxtNifty.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void btnBankCheck_Click(object sender, MouseButtonEventArgs e)
        {
            string _Exchtext = this.ctxtBank.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void btnStockCheck_Click(object sender, MouseButtonEventArgs e)
        {
            string _Exchtext = this.ctxtStock.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        /// <summary>
        /// Raised on every key press with no test of which key was pressed, so typing in the box
        /// raises RemiExchZoom1 repeatedly while it holds text.
        /// </summary>
        private void ctxtcashsegment_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            string _Exchtext = this.ctxtcashsegment.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void ctxtfuturetrades_KeyDown(object sender, KeyEventArgs e)
        {
            string _Exchtext = this.ctxtfuturetrades.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        private void ctxtoptiontrades_KeyDown(object sender, KeyEventArgs e)
        {
            string _Exchtext = this.ctxtoptiontrades.Text;
            if (!string.IsNullOrWhiteSpace(_Exchtext)) this.RemiExchZoom1(_Exchtext, new EventArgs());
        }
        #endregion

        #region SubBrokerSelectedIndexChange
        /// <summary>
        /// Selection path for slot 1. It runs whenever the lookup has a selected item, whatever the
        /// CrudState, stores that item's code and fills the name from _GetSubBrok1. The lock branch
        /// clears the rate box texts to "00.00" instead of setting record properties, and locks
        /// code boxes 2 to 4 and the slot-1 editors. Otherwise those controls are unlocked.
        /// </summary>
        private void ctxtsubcode1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (lookUpEdit.SelectedItem != null)
            {
                // The selected item has to be a ClientDetailSC; both lookup item sources in this
                // file are lists of that type.
                var _GetSubCode = (lookUpEdit.SelectedItem as ClientDetailSC).Clientcode;
                RemissierDetail1Context.Csubrok11 = _GetSubCode;
                if (this.ctxtsubcode1 != null)
                {
                    var getDetails = _GetSubBrok1.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname1.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                        {
                            // Writing the text of the rate editors lets the zeroes reach the
                            // record through the editors' bindings instead of direct property
                            // sets.
                            this.ctxtjobbingrate1.Text = "00.00"; this.ctxtdelgrate1.Text = "00.00"; this.ctxtfutrate1.Text = "00.00"; this.ctxtoptionrate1.Text = "00.00";
                            ctxtsubcode2.IsReadOnly = true;
                            ctxtsubcode3.IsReadOnly = true;
                            ctxtsubcode4.IsReadOnly = true;
                            SubBrok1ReadOnly(true);
                        }
                        else
                        {
                            ctxtsubcode2.IsReadOnly = false;
                            ctxtsubcode3.IsReadOnly = false;
                            ctxtsubcode4.IsReadOnly = false;
                            SubBrok1ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Selection path for slot 2, resolving against _GetSubBrok1 and toggling only the slot-2
        /// rate editors.
        /// </summary>
        private void ctxtsubcode2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (lookUpEdit.SelectedItem != null)
            {
                var _GetSubCode = (lookUpEdit.SelectedItem as ClientDetailSC).Clientcode;
                RemissierDetail1Context.Csubrok12 = _GetSubCode;
                if (this.ctxtsubcode2 != null)
                {
                    var getDetails = _GetSubBrok1.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname2.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                        {
                            this.ctxtjobbingrate2.Text = "00.00"; this.ctxtdelgrate2.Text = "00.00"; this.ctxtfutrate2.Text = "00.00"; this.ctxtoptionrate2.Text = "00.00";
                            SubBrok2ReadOnly(true);
                        }
                        else
                        {
                            SubBrok2ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Selection path for slot 3, resolving against _GetSubBrok3 and toggling only the slot-3
        /// rate editors.
        /// </summary>
        private void ctxtsubcode3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (lookUpEdit.SelectedItem != null)
            {
                var _GetSubCode = (lookUpEdit.SelectedItem as ClientDetailSC).Clientcode;
                RemissierDetail1Context.Subrok13 = _GetSubCode;
                if (this.ctxtsubcode3 != null)
                {
                    var getDetails = _GetSubBrok3.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname3.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                        {
                            this.ctxtjobbingrate3.Text = "00.00"; this.ctxtdelgrate3.Text = "00.00"; this.ctxtfutrate3.Text = "00.00"; this.ctxtoptionrate3.Text = "00.00";
                            SubBrok3ReadOnly(true);
                        }
                        else
                        {
                            SubBrok3ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Selection path for slot 4, resolving against _GetSubBrok3 and toggling only the slot-4
        /// rate editors.
        /// </summary>
        private void ctxtsubcode4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var lookUpEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (lookUpEdit.SelectedItem != null)
            {
                var _GetSubCode = (lookUpEdit.SelectedItem as ClientDetailSC).Clientcode;
                RemissierDetail1Context.Subrok14 = _GetSubCode;
                if (this.ctxtsubcode4 != null)
                {
                    var getDetails = _GetSubBrok3.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (getDetails.Count > 0)
                    {
                        this.ctxtsubname4.Text = getDetails.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                        if (string.IsNullOrWhiteSpace(this.ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                        {
                            this.ctxtjobbingrate4.Text = "00.00"; this.ctxtdelgrate4.Text = "00.00"; this.ctxtfutrate4.Text = "00.00"; this.ctxtoptionrate4.Text = "00.00";
                            SubBrok4ReadOnly(true);
                        }
                        else
                        {
                            SubBrok4ReadOnly(false);
                        }
                    }
                }
            }
        }
        #endregion

        #region Volbrok Validate
        /// <summary>
        /// Validate handler for the four volume boxes that acts only when validation comes from
        /// losing focus. The sender's Name selects which box's text to check, and the name is
        /// passed on so the server reply can be routed back to the same box. A blank box or an
        /// unknown sender name sends no request.
        /// </summary>
        private void Volbrok_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == UpdateEditorSource.LostFocus)
            {
                string SenderName = System.Convert.ToString(((DevExpress.Xpf.Editors.TextEdit)sender).Name);
                string _checked = string.Empty;
                if (SenderName == "ctxtVolbrok1") _checked = ctxtVolbrok1.Text;
                else if (SenderName == "ctxtVolbrok2") _checked = ctxtVolbrok2.Text;
                else if (SenderName == "ctxtVolbrok3") _checked = ctxtVolbrok3.Text;
                else if (SenderName == "ctxtVolbrok4") _checked = ctxtVolbrok4.Text;
                if (!string.IsNullOrWhiteSpace(_checked) && !string.IsNullOrWhiteSpace(SenderName)) CheckVolBrokCode(_checked, SenderName);
            }
        }
        /// <summary>
        /// Sends the volume code to the server for checking and raises the loading indicator.
        /// vCheckedFor is passed twice, once as a service argument and once as the async user state
        /// that the completion handler reads.
        /// </summary>
        private void CheckVolBrokCode(string mValue, string vCheckedFor)
        {
            if (!string.IsNullOrWhiteSpace(mValue) && !string.IsNullOrWhiteSpace(vCheckedFor))
            {
                IsLoading = true;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.CheckVolBrokCodeCompleted += new EventHandler<CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
                _MasterProxy.CheckVolBrokCodeAsync(mValue, vCheckedFor, vCheckedFor);
            }
        }
        #endregion

        #region Service Event
        /// <summary>
        /// Completion of the volume check. A non-empty result is a message to show, after which
        /// focus is queued back to the box named in the user state. An error is reported as a
        /// service error. An empty result means the code was accepted, and the trimmed box text is
        /// written into that slot's cvolbrok property; this handler writes the property only in
        /// that case.
        /// </summary>
        private void _MasterProxy_CheckVolBrokCodeCompleted(object sender, CheckVolBrokCodeCompletedEventArgs e)
        {
            IsLoading = false;
            // Removing a newly built delegate works because delegate equality compares the target
            // and the method, not the instance.
            _MasterProxy.CheckVolBrokCodeCompleted -= new EventHandler<CheckVolBrokCodeCompletedEventArgs>(_MasterProxy_CheckVolBrokCodeCompleted);
            if (e.Error == null && !string.IsNullOrWhiteSpace(e.Result))
            {
                AppControls.MyMessageHelper.ShowMessage(e.Result);
                // Dispatcher.BeginInvoke queues the focus change until current event processing
                // has finished, so it lands after the message call has returned.
                if (e.UserState.ToString() == "ctxtVolbrok1") this.Dispatcher.BeginInvoke(delegate () { ctxtVolbrok1.Focus(); });
                else if (e.UserState.ToString() == "ctxtVolbrok2") this.Dispatcher.BeginInvoke(delegate () { ctxtVolbrok2.Focus(); });
                else if (e.UserState.ToString() == "ctxtVolbrok3") this.Dispatcher.BeginInvoke(delegate () { ctxtVolbrok3.Focus(); });
                else if (e.UserState.ToString() == "ctxtVolbrok4") this.Dispatcher.BeginInvoke(delegate () { ctxtVolbrok4.Focus(); });
            }
            else if (e.Error != null) MyMessageHelperEx.ShowServiceError(this, e.Error);
            else
            {
                if (e.UserState.ToString() == "ctxtVolbrok1") RemissierDetail1Context.cvolbrok11 = ctxtVolbrok1.Text.Trim();
                else if (e.UserState.ToString() == "ctxtVolbrok2") RemissierDetail1Context.cvolbrok12 = ctxtVolbrok2.Text.Trim();
                else if (e.UserState.ToString() == "ctxtVolbrok3") RemissierDetail1Context.cvolbrok13 = ctxtVolbrok3.Text.Trim();
                else if (e.UserState.ToString() == "ctxtVolbrok4") RemissierDetail1Context.cvolbrok14 = ctxtVolbrok4.Text.Trim();
            }
        }

        /// <summary>
        /// Completion of the candidate load. The first result container fills slots 1 and 2 and the
        /// second fills slots 3 and 4. Each pair of lookups shares one name-sorted sequence, while
        /// name matching uses the unsorted lists. If either DeCompressor call returns false, the
        /// lists and lookups keep their earlier contents.
        /// </summary>
        void _MasterProxy_getSubBrokerDetailsCompleted(object sender, getSubBrokerDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _MasterProxy.getSubBrokerDetailsCompleted -= new EventHandler<getSubBrokerDetailsCompletedEventArgs>(_MasterProxy_getSubBrokerDetailsCompleted);
            List<ListContainer> _returnResult;
            // The && means the result is decompressed only after ErrorHandle has accepted e.Error.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _returnResult))
            {
                // The result has to contain at least two containers, because indexes 0 and 1 are
                // read without a count check.
                _GetSubBrok1 = DeCompressor.Execute<List<ClientDetailSC>>(_returnResult[0].ListItem);
                _GetSubBrok3 = DeCompressor.Execute<List<ClientDetailSC>>(_returnResult[1].ListItem);
                // The branch code of the first sub-broker is remembered when the first list has at
                // least one entry.
                if (_GetSubBrok1.Count > 0) _OldBranchCode = _GetSubBrok1[0].Branchcode;
                // OrderBy is deferred, so each lookup gets a sequence that sorts the list object
                // captured here whenever it is enumerated; a later reassignment of _GetSubBrok1
                // does not change what this lookup shows.
                this.ctxtsubcode2.ItemsSource = this.ctxtsubcode1.ItemsSource = _GetSubBrok1.OrderBy(i => i.Clientname);
                this.ctxtsubcode4.ItemsSource = this.ctxtsubcode3.ItemsSource = _GetSubBrok3.OrderBy(i => i.Clientname);
                // The slot-1 lookup takes focus unless lcLicVal equals one of these two values.
                if (app.lcLicVal != "CSL-000001" && app.lcLicVal != "CUB-000001")
                {
                    // The focus call is queued through the dispatcher so it runs after the new
                    // item sources have been applied.
                    this.ctxtsubcode1.Dispatcher.BeginInvoke(() => this.ctxtsubcode1.Focus());
                }
            }
        }

        /// <summary>
        /// Completion of the record load. The context is cleared first, so a failed load or an
        /// empty list leaves the form bound to null. The record is the first item of the third
        /// result container. The view-only lookups are then built, the record is made editable
        /// under "Updated", and otherwise a received record is locked. This handler does not detach
        /// itself, unlike the other completions.
        /// </summary>
        void _MasterProxy_getRemissierDetailsCompleted(object sender, getRemissierDetailsCompletedEventArgs e)
        {
            List<ListContainer> _returnResult = null;
            RemissierDetail1Context = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _returnResult))
            {
                // Index 2 of the result is read, so the reply has to contain at least three
                // containers.
                List<RemissierDetail1SC> _RemiList = DeCompressor.Execute<List<RemissierDetail1SC>>(_returnResult[2].ListItem);
                if (_RemiList != null && _RemiList.Count > 0) RemissierDetail1Context = _RemiList[0];
                CreateViewOnlySubBrokerList(RemissierDetail1Context);
                if (UserAction.CrudState == "Updated")
                {

                    if (RemissierDetail1Context != null) RemissierDetail1Context.IsReadOnly = false;
                }
                else if (_RemiList != null && _RemiList.Count > 0)
                {
                    RemissierDetail1Context.IsReadOnly = true;
                }
            }
        }
        #endregion

        #region BaseControl Implements
        /// <summary>
        /// Title that the hosting container shows for this control.
        /// </summary>
        public string GetTitle()
        {
            return "Remissier Details";
        }

        /// <summary>
        /// Returns the client notes box only when lcLicVal equals this one value; otherwise it
        /// returns null.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return app.lcLicVal == "CSL-000001" ? CtxtClientnotes : null; }
        }
        #endregion

        /// <summary>
        /// Releases the control: it aborts the current client, detaches the handlers, clears item
        /// sources, masks, tooltips and texts, and then nulls the control fields. Removing a
        /// handler that is not attached does nothing, so the repeated PopupClosed removals are
        /// harmless. Any method that touches the controls or RemissierDetail1Context after this
        /// call throws NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Abort drops any call still in flight before its completion handlers are
                // detached.
                _MasterProxy.Abort();
                _MasterProxy.getRemissierDetailsCompleted -= new EventHandler<getRemissierDetailsCompletedEventArgs>(_MasterProxy_getRemissierDetailsCompleted);
                _MasterProxy.getSubBrokerDetailsCompleted -= new EventHandler<getSubBrokerDetailsCompletedEventArgs>(_MasterProxy_getSubBrokerDetailsCompleted);
                _MasterProxy = null;
            }
            ctxtsubcode1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode1_PopupClosed);
            ctxtsubcode2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode2_PopupClosed);
            ctxtsubcode3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode3_PopupClosed);
            ctxtsubcode4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode4_PopupClosed);
            btnCashCheck.Click -= new System.Windows.Input.MouseButtonEventHandler(btnCashCheck_Click);
            btnFutCheck.Click -= new System.Windows.Input.MouseButtonEventHandler(btnFutCheck_Click);
            btnOptCheck.Click -= new System.Windows.Input.MouseButtonEventHandler(btnOptCheck_Click);

            ctxtsubcode1.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode1_PopupClosed);
            ctxtsubcode1.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(ctxtsubcode1_EditValueChanged);
            ctxtsubcode1.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ctxtsubcode1_SelectedIndexChanged);
            ctxtjobbingrate1.LostFocus -= new System.Windows.RoutedEventHandler(ctxtjobbingrate1_LostFocus);

            ctxtsubcode2.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode2_PopupClosed);
            ctxtsubcode2.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(ctxtsubcode2_EditValueChanged);
            ctxtsubcode2.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ctxtsubcode2_SelectedIndexChanged);
            ctxtjobbingrate2.LostFocus -= new System.Windows.RoutedEventHandler(ctxtjobbingrate2_LostFocus);

            ctxtsubcode3.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode3_PopupClosed);
            ctxtsubcode3.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(ctxtsubcode3_EditValueChanged);
            ctxtsubcode3.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ctxtsubcode3_SelectedIndexChanged);
            ctxtjobbingrate3.LostFocus -= new System.Windows.RoutedEventHandler(ctxtjobbingrate3_LostFocus);

            ctxtsubcode4.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(ctxtsubcode4_PopupClosed);
            ctxtsubcode4.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(ctxtsubcode4_EditValueChanged);
            ctxtsubcode4.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(ctxtsubcode4_SelectedIndexChanged);
            ctxtjobbingrate4.LostFocus -= new System.Windows.RoutedEventHandler(ctxtjobbingrate4_LostFocus);

            #region Brok1 Validation
            ctxtjobbingrate1.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtdelgrate1.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtfutrate1.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtoptionrate1.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            #endregion

            #region SubBrok2 Validation
            ctxtjobbingrate2.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtdelgrate2.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtfutrate2.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtoptionrate2.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            #endregion

            #region SubBrok3 Validation
            ctxtjobbingrate3.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtdelgrate3.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtfutrate3.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtoptionrate3.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            #endregion

            #region SubBrok4 Validation
            ctxtjobbingrate4.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtdelgrate4.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtfutrate4.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            ctxtoptionrate4.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Text_Validate);
            #endregion

            // The date editor's value is cleared before the field is dropped, so the editor itself
            // no longer holds the date.
            dtvaliduptodate.EditValue = null;
            dtvaliduptodate = null;

            // These chained assignments clear binding data, display and value members and item
            // sources on the listed lookups and type combos, so they no longer hold the candidate
            // lists.
            ctxtsubcode1.DataContext = cbcjobbingtype1.DataContext = cbcdeliverytype1.DataContext = cbcfuttype1.DataContext = cbcoptiontype1.DataContext =
                ctxtsubcode2.DataContext = cbcjobbingtype2.DataContext = cbcdeliverytype2.DataContext = cbcfuttype2.DataContext = null;
            ctxtsubcode1.DisplayMember = cbcjobbingtype1.DisplayMember = cbcdeliverytype1.DisplayMember = cbcfuttype1.DisplayMember = cbcoptiontype1.DisplayMember =
                ctxtsubcode2.DisplayMember = cbcjobbingtype2.DisplayMember = cbcdeliverytype2.DisplayMember = cbcfuttype2.DisplayMember = null;
            ctxtsubcode1.ValueMember = cbcjobbingtype1.ValueMember = cbcdeliverytype1.ValueMember = cbcfuttype1.ValueMember = cbcoptiontype1.ValueMember =
                ctxtsubcode2.ValueMember = cbcjobbingtype2.ValueMember = cbcdeliverytype2.ValueMember = cbcfuttype2.ValueMember = null;
            ctxtsubcode1.ItemsSource = cbcjobbingtype1.ItemsSource = cbcdeliverytype1.ItemsSource = cbcfuttype1.ItemsSource = cbcoptiontype1.ItemsSource =
                ctxtsubcode2.ItemsSource = cbcjobbingtype2.ItemsSource = cbcdeliverytype2.ItemsSource = cbcfuttype2.ItemsSource = null;

            ctxtsubcode1.PopupContentTemplate = ctxtsubcode2.PopupContentTemplate =
                ctxtsubcode3.PopupContentTemplate = ctxtsubcode4.PopupContentTemplate = null;

            ctxtcashsegment.ToolTip = ctxtfuturetrades.ToolTip = ctxtoptiontrades.ToolTip =
               ctxtsubcode1.ToolTip = ctxtjobbingrate1.ToolTip = ctxtdelgrate1.ToolTip = ctxtfutrate1.ToolTip = ctxtoptionrate1.ToolTip =
               ctxtsubcode2.ToolTip = ctxtjobbingrate2.ToolTip = ctxtdelgrate2.ToolTip = cbcdeliverytype2.ToolTip = ctxtfutrate2.ToolTip =
               ctxtoptionrate2.ToolTip = ctxtjobbingrate3.ToolTip = ctxtdelgrate3.ToolTip = ctxtfutrate3.ToolTip = ctxtoptionrate3.ToolTip =
               ctxtjobbingrate4.ToolTip = ctxtdelgrate4.ToolTip = ctxtfutrate4.ToolTip = ctxtoptionrate4.ToolTip = null;

            ctxtcashsegment.Mask = ctxtfuturetrades.Mask = ctxtoptiontrades.Mask =
               ctxtjobbingrate1.Mask = ctxtdelgrate1.Mask = ctxtfutrate1.Mask = ctxtoptionrate1.Mask =
               ctxtjobbingrate2.Mask = ctxtdelgrate2.Mask = ctxtfutrate2.Mask = ctxtoptionrate2.Mask =
               ctxtjobbingrate3.Mask = ctxtdelgrate3.Mask = ctxtfutrate3.Mask = ctxtoptionrate3.Mask =
               ctxtjobbingrate4.Mask = ctxtdelgrate4.Mask = ctxtfutrate4.Mask = ctxtoptionrate4.Mask = null;

            ctxtcashsegment.Text = ctxtfuturetrades.Text = ctxtoptiontrades.Text =
                ctxtjobbingrate1.Text = ctxtdelgrate1.Text = ctxtfutrate1.Text = ctxtoptionrate1.Text =
            ctxtjobbingrate2.Text = ctxtdelgrate2.Text = ctxtfutrate2.Text = ctxtoptionrate2.Text =
            ctxtjobbingrate3.Text = ctxtdelgrate3.Text = ctxtfutrate3.Text = ctxtoptionrate3.Text =
            ctxtjobbingrate4.Text = ctxtdelgrate4.Text = ctxtfutrate4.Text = ctxtoptionrate4.Text = null;

            ctxtcashsegment = ctxtfuturetrades = ctxtoptiontrades =
              ctxtsubname1 = ctxtjobbingrate1 = ctxtdelgrate1 = ctxtfutrate1 = ctxtoptionrate1 =
              ctxtsubname2 = ctxtjobbingrate2 = ctxtdelgrate2 = ctxtfutrate2 = ctxtoptionrate2 =
              ctxtjobbingrate3 = ctxtdelgrate3 = ctxtfutrate3 = ctxtoptionrate3 =
              ctxtoptionrate4 = ctxtfutrate4 = ctxtdelgrate4 = ctxtjobbingrate4 = null;

            ctxtsubcode1 = ctxtsubcode2 = ctxtsubcode3 = ctxtsubcode4 = null;

            cbcfuttype4 = cbcdeliverytype4 = cbcjobbingtype4 = cbcoptiontype3 = cbcfuttype3 = cbcdeliverytype3 = cbcjobbingtype3 =
              cbcoptiontype2 = cbcfuttype2 = cbcdeliverytype2 = cbcjobbingtype2 = cbcoptiontype1 = cbcfuttype1 = cbcdeliverytype1 = cbcjobbingtype1 = null;
            cbcoptiontype4 = null;
            btnOptCheck = btnFutCheck = btnCashCheck = null;
            _static = null;
            validstring = true;
            if (_GetSubBrok1 != null)
            {
                _GetSubBrok1 = null;
            }
            if (_GetSubBrok3 != null)
            {
                _GetSubBrok3 = null;
            }
            // _contentLoaded is the flag that InitializeComponent checks; resetting it allows
            // InitializeComponent to load the XAML again.
            _contentLoaded = false;
            _CurrActionControl = null;
            _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            // The record is cleared through LayoutRoot before that field is nulled, because the
            // RemissierDetail1Context property reads LayoutRoot and throws once it is null.
            this.LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }
    }
}
