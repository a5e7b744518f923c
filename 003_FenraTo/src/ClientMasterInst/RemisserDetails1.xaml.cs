/*
 * Binds and edits a remissier record's sub-broker setup: four code slots, each with jobbing,
 * delivery, futures and option rates and their type selectors, plus business-rule text for the
 * cash, futures and option segments. getRecord asks the master service for a record and binds the
 * first row of the third returned list as the layout's DataContext. AddClick fetches the branch's
 * sub-broker lists when the lookups are still empty: the first list feeds slots 1 and 2, the
 * second feeds slots 3 and 4. Choosing a code in a slot, by popup, typing or selection, writes it
 * to the model, shows the matching name and sets whether that slot's rate fields can be edited;
 * slot 1 also decides whether the codes of slots 2 to 4 can be edited. Rate entries above 100 are
 * reported once, and the business-rule boxes raise RemiExchZoom1 with their text.
 */
using System;
using System.Windows;
using System.Linq;
using System.ServiceModel;
using FenraTo.MasterProxy;
using FenraTo.ClientMaster.Helper;

namespace FenraTo.ClientMasterInst
{
    public partial class RemisserDetails1 : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Raised with the business-rule text passed as the sender argument. The click and key
        /// handlers invoke it directly with no null check, so a subscriber must be attached before
        /// any of them can fire.
        /// </summary>
        public event EventHandler RemiExchZoom1;
        /// <summary>
        /// Builds the XAML components first, so LayoutRoot exists, then seeds an empty model so
        /// bindings and handlers have something to work on before any record is loaded.
        /// </summary>
        public RemisserDetails1()
        {
            InitializeComponent();
            RemissierDetail1Context = new Model.RemissierDetail1SC();
        }
        /// <summary>
        /// Backed by LayoutRoot.DataContext rather than a field, so setting it rebinds every field
        /// under the layout root. The getter casts, so only a RemissierDetail1SC or null may be
        /// placed in that DataContext.
        /// </summary>
        public Model.RemissierDetail1SC RemissierDetail1Context
        {
            get { return (Model.RemissierDetail1SC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        private App app = (App)System.Windows.Application.Current;
        /// <summary>
        /// Holds the most recent service client. Each call to AddClick or getRecord replaces it
        /// with a new one, and Dispose aborts whichever one is current at that time.
        /// </summary>
        private MasterServiceClient _MasterProxy = null;
        private StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Sub-broker candidates from the first returned list. They back the code lookups of slots
        /// 1 and 2, and the handlers for those slots search them by Clientcode to find the name to
        /// show.
        /// </summary>
        private System.Collections.Generic.List<Model.ClientDetailSC> _GetSubBrok1 = new System.Collections.Generic.List<Model.ClientDetailSC>();
        /// <summary>
        /// Sub-broker candidates from the second returned list, used in the same way for slots 3
        /// and 4.
        /// </summary>
        private System.Collections.Generic.List<Model.ClientDetailSC> _GetSubBrok3 = new System.Collections.Generic.List<Model.ClientDetailSC>();
        /// <summary>
        /// Shared by Text_Validate and the jobbing-rate LostFocus handlers. It turns false once a
        /// value over 100 has been reported, which silences repeat messages and stops the rate
        /// defaulting until a value of 100 or less is validated again.
        /// </summary>
        private bool validstring = true;
        /// <summary>
        /// Prepares the form for an insert or update. UserAction must be at least one character
        /// long, because its first character is taken with Substring. That character selects the
        /// branch: "I" makes sure a model exists and is editable, and "U" makes the model editable
        /// and sets each slot's lock state from what the boxes already hold.
        /// </summary>
        public void AddClick(string UserAction, string cBranchcode)
        {
            // The lists are requested only while slot 1 has no ItemsSource, so they load once. If
            // the load fails, ItemsSource stays null and the next Inserted or Updated call asks
            // again.
            if (ctxtsubcode1.ItemsSource == null && !string.IsNullOrEmpty(UserAction) && (UserAction == "Inserted" || UserAction == "Updated"))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                // The branch code decides which sub-brokers the service returns. The reply is
                // handled by _MasterProxy_getSubBrokerDetailsCompleted.
                _MasterProxy.getSubBrokerDetailsAsync(cBranchcode);
                _MasterProxy.getSubBrokerDetailsCompleted += _MasterProxy_getSubBrokerDetailsCompleted;
            }
            if (UserAction.Substring(0, 1) == "I")
            {
                // A failed or empty record load sets the model to null, so an insert builds a
                // fresh one before touching IsReadOnly.
                if (RemissierDetail1Context == null) RemissierDetail1Context = new Model.RemissierDetail1SC();
                RemissierDetail1Context.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                RemissierDetail1Context.IsReadOnly = false;
                // Slot 1 gates the others. The code boxes of slots 2 to 4 and slot 1's own rates
                // can be edited only when slot 1 already holds a code.
                if (!string.IsNullOrWhiteSpace(ctxtsubcode1.Text))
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
                // Each slot's rate and type fields follow its own code box. For example, with slot
                // 1 "A1" and slot 2 blank, the codes of slots 2 to 4 and the rates of slot 1 can
                // be edited, while the rates of slot 2 stay locked.
                if (!string.IsNullOrWhiteSpace(ctxtsubcode2.Text)) SubBrok2ReadOnly(false); else SubBrok2ReadOnly(true);
                if (!string.IsNullOrWhiteSpace(ctxtsubcode3.Text)) SubBrok3ReadOnly(false); else SubBrok3ReadOnly(true);
                if (!string.IsNullOrWhiteSpace(ctxtsubcode4.Text)) SubBrok4ReadOnly(false); else SubBrok4ReadOnly(true);
            }
        }
        /// <summary>
        /// Clears the busy flag, then unpacks the compressed reply into list containers. It needs
        /// at least two containers: index 0 fills slots 1 and 2, and index 1 fills slots 3 and 4.
        /// </summary>
        private void _MasterProxy_getSubBrokerDetailsCompleted(object sender, getSubBrokerDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            System.Collections.Generic.List<Model.ListContainer> ListContainer = null;
            // The && stops the reply from being read when ErrorHandle reports an error. On any
            // failure the lookups keep their earlier contents.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListContainer))
            {
                _GetSubBrok1 = DeCompressor.Execute<System.Collections.Generic.List<Model.ClientDetailSC>>(ListContainer[0].ListItem);
                // Each ItemsSource gets its own deferred OrderBy over the same list, so the
                // candidates are sorted by Clientname. DisplayMember and ValueMember are both
                // Clientcode, so the editor shows and stores the code, and the name appears
                // separately in the name box of that slot.
                ctxtsubcode1.ItemsSource = _GetSubBrok1.OrderBy(i => i.Clientname);
                ctxtsubcode1.DisplayMember = "Clientcode";
                ctxtsubcode1.ValueMember = "Clientcode";
                ctxtsubcode2.ItemsSource = _GetSubBrok1.OrderBy(i => i.Clientname);
                ctxtsubcode2.DisplayMember = "Clientcode";
                ctxtsubcode2.ValueMember = "Clientcode";
                _GetSubBrok3 = DeCompressor.Execute<System.Collections.Generic.List<Model.ClientDetailSC>>(ListContainer[1].ListItem);
                ctxtsubcode3.ItemsSource = _GetSubBrok3.OrderBy(i => i.Clientname);
                ctxtsubcode3.DisplayMember = "Clientcode";
                ctxtsubcode3.ValueMember = "Clientcode";
                ctxtsubcode4.ItemsSource = _GetSubBrok3.OrderBy(i => i.Clientname);
                ctxtsubcode4.DisplayMember = "Clientcode";
                ctxtsubcode4.ValueMember = "Clientcode";
                // Once the lists are in place, focus moves to slot 1's code box through its
                // Dispatcher.
                AppControls.MyExtendedMethods.BeginInvoke(ctxtsubcode1.Dispatcher, () => { ctxtsubcode1.Focus(); });
            }
        }
        /// <summary>
        /// Starts an asynchronous load of one record. IsLoading is raised only when
        /// _TabContainer.TabActive is false, and the completion handler clears it in every case.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!_TabContainer.TabActive) IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getRemissierDetailsAsync(RecordNo, Clientcode);
            _MasterProxy.getRemissierDetailsCompleted += _MasterProxy_getRemissierDetailsCompleted;
        }
        /// <summary>
        /// Runs when the record reply arrives. UserAction in this method is not the parameter of
        /// AddClick: its CrudState decides whether the loaded record opens editable, which happens
        /// only for "Updated".
        /// </summary>
        private void _MasterProxy_getRemissierDetailsCompleted(object sender, getRemissierDetailsCompletedEventArgs e)
        {
            System.Collections.Generic.List<Model.ListContainer> ListContainer = null;
            // The model is cleared before the reply is checked, so a failed or empty reply leaves
            // no earlier record bound to the form.
            RemissierDetail1Context = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out ListContainer))
            {
                // The detail rows are in the third container, so the reply must hold at least
                // three. Only the first row is bound.
                var A_SubRemisser1 = DeCompressor.Execute<System.Collections.Generic.List<Model.RemissierDetail1SC>>(ListContainer[2].ListItem);
                // With no rows the model stays null. A later AddClick with "I" creates a new one.
                if (A_SubRemisser1 == null || A_SubRemisser1.Count == 0) return;
                RemissierDetail1Context = A_SubRemisser1[0];
                if (UserAction.CrudState == "Updated") RemissierDetail1Context.IsReadOnly = false; else RemissierDetail1Context.IsReadOnly = true;
            }
        }
        /// <summary>
        /// Locks or unlocks slot 1's four rate boxes and four type selectors together. The three
        /// methods that follow do the same for slots 2, 3 and 4.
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
        }
        /// <summary>
        /// Assumes a model is bound, because it writes straight to RemissierDetail1Context.
        /// </summary>
        public void IsReadOnly() { RemissierDetail1Context.IsReadOnly = true; }
        public string GetTitle() { return "Remissier Details"; }
        /// <summary>
        /// No default control is named here. Focus is set directly after the sub-broker lists
        /// arrive.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return null; } }
        /// <summary>
        /// Aborts the current service client and detaches its record handler, removes the four code
        /// popup handlers, drops the static collection and sets validstring back to its starting
        /// value of true.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getRemissierDetailsCompleted -= _MasterProxy_getRemissierDetailsCompleted;
                _MasterProxy = null;
            }
            ctxtsubcode1.PopupClosed -= ctxtsubcode1_PopupClosed;
            ctxtsubcode2.PopupClosed -= ctxtsubcode2_PopupClosed;
            ctxtsubcode3.PopupClosed -= ctxtsubcode3_PopupClosed;
            ctxtsubcode4.PopupClosed -= ctxtsubcode4_PopupClosed;
            _static = null; validstring = true;
        }
        /// <summary>
        /// Shared validator for the rate boxes; the sender must be a TextEdit. A null or blank
        /// value is skipped, and any other value must convert to a double. Trace: 150 shows the
        /// message and sets the flag false, 120 is then silent, 50 sets the flag true again, and
        /// 110 shows the message once more. Exactly 100 passes.
        /// </summary>
        private void Text_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            var ctxtcontrol = (System.Windows.Controls.Control)sender;
            var ctxt = (DevExpress.Xpf.Editors.TextEdit)ctxtcontrol;
            if (e.Value != null && !string.IsNullOrWhiteSpace(e.Value.ToString()))
            {
                var valtxt = Convert.ToDouble(e.Value);
                if (valtxt > 100.00)
                {
                    if (validstring)
                    {
                        AppControls.MessageHelper.Show("Sub Brokerage cannot bt Greater than 100%", "Message Box", ctxt);
                        validstring = false;
                    }
                }
                else validstring = true;
            }
        }
        /// <summary>
        /// Reads the slot 1 rates from the model, not from the boxes. When the flag is true and the
        /// jobbing box is not blank, each of the delivery, futures and option rates that is still 0
        /// copies the jobbing rate. Example: jobbing 0.5, delivery 0, futures 0.2 and option 0
        /// become delivery 0.5, futures 0.2 and option 0.5.
        /// </summary>
        private void ctxtjobbingrate1_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring)
            {
                if (!string.IsNullOrWhiteSpace(ctxtjobbingrate1.Text))
                {
                    RemissierDetail1Context.Deliveryrate11 = RemissierDetail1Context.Deliveryrate11 == 0 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Deliveryrate11;
                    RemissierDetail1Context.Futuresrate11 = RemissierDetail1Context.Futuresrate11 == 0 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Futuresrate11;
                    RemissierDetail1Context.Optionrate11 = RemissierDetail1Context.Optionrate11 == 0 ? RemissierDetail1Context.Jobbingrate11 : RemissierDetail1Context.Optionrate11;
                }
            }
        }
        /// <summary>
        /// Same defaulting for slot 2, whose model properties end in 12. Slots 3 and 4 below use
        /// the endings 13 and 14.
        /// </summary>
        private void ctxtjobbingrate2_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring)
            {
                if (!string.IsNullOrWhiteSpace(ctxtjobbingrate2.Text))
                {
                    RemissierDetail1Context.Deliveryrate12 = RemissierDetail1Context.Deliveryrate12 == 0 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Deliveryrate12;
                    RemissierDetail1Context.Futuresrate12 = RemissierDetail1Context.Futuresrate12 == 0 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Futuresrate12;
                    RemissierDetail1Context.Optionrate12 = RemissierDetail1Context.Optionrate12 == 0 ? RemissierDetail1Context.Jobbingrate12 : RemissierDetail1Context.Optionrate12;
                }
            }
        }
        private void ctxtjobbingrate3_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring)
            {
                if (!string.IsNullOrWhiteSpace(ctxtjobbingrate3.Text))
                {
                    RemissierDetail1Context.Deliveryrate13 = RemissierDetail1Context.Deliveryrate13 == 0 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Deliveryrate13;
                    RemissierDetail1Context.Futuresrate13 = RemissierDetail1Context.Futuresrate13 == 0 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Futuresrate13;
                    RemissierDetail1Context.Optionrate13 = RemissierDetail1Context.Optionrate13 == 0 ? RemissierDetail1Context.Jobbingrate13 : RemissierDetail1Context.Optionrate13;
                }
            }
        }
        private void ctxtjobbingrate4_LostFocus(object sender, RoutedEventArgs e)
        {
            if (validstring)
            {
                if (!string.IsNullOrWhiteSpace(ctxtjobbingrate4.Text))
                {
                    RemissierDetail1Context.Deliveryrate14 = RemissierDetail1Context.Deliveryrate14 == 0 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Deliveryrate14;
                    RemissierDetail1Context.Futuresrate14 = RemissierDetail1Context.Futuresrate14 == 0 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Futuresrate14;
                    RemissierDetail1Context.Optionrate14 = RemissierDetail1Context.Optionrate14 == 0 ? RemissierDetail1Context.Jobbingrate14 : RemissierDetail1Context.Optionrate14;
                }
            }
        }
        /// <summary>
        /// Stores the chosen code in Csubrok11, or an empty string when it is blank, then looks it
        /// up in the first list. If nothing matches, the code stays stored but the name and the
        /// lock state are left as they were. If a match is found, the name is shown, and slot 1
        /// either opens its rates and the codes of slots 2 to 4 or, when both the code and name
        /// boxes are blank, zeroes its four rate texts and locks them.
        /// </summary>
        private void ctxtsubcode1_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Csubrok11 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode1 != null)
                {
                    var SelectedSubCode = _GetSubBrok1.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname1.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                        {
                            ctxtjobbingrate1.Text = "00.00"; ctxtdelgrate1.Text = "00.00"; ctxtfutrate1.Text = "00.00"; ctxtoptionrate1.Text = "00.00";
                            ctxtsubcode2.IsReadOnly = true; ctxtsubcode3.IsReadOnly = true; ctxtsubcode4.IsReadOnly = true;
                            SubBrok1ReadOnly(true);
                        }
                        else
                        {
                            ctxtsubcode2.IsReadOnly = false; ctxtsubcode3.IsReadOnly = false; ctxtsubcode4.IsReadOnly = false;
                            SubBrok1ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 2 version of the popup handler. It writes Csubrok12, searches the first list (the
        /// same one slot 1 uses) and changes only the fields of slot 2. Unlike slot 1, it does not
        /// gate any other slot.
        /// </summary>
        private void ctxtsubcode2_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Csubrok12 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode2 != null)
                {
                    var SelectedSubCode = _GetSubBrok1.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname2.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                        {
                            ctxtjobbingrate2.Text = "00.00"; ctxtdelgrate2.Text = "00.00"; ctxtfutrate2.Text = "00.00"; ctxtoptionrate2.Text = "00.00";
                            SubBrok2ReadOnly(true);
                        }
                        else SubBrok2ReadOnly(false);
                    }
                }
            }
        }
        /// <summary>
        /// Slot 3 version. It writes Subrok13 and searches the second list. Slot 4 below does the
        /// same with Subrok14.
        /// </summary>
        private void ctxtsubcode3_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Subrok13 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode3 != null)
                {
                    var SelectedSubCode = _GetSubBrok3.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname3.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                        {
                            ctxtjobbingrate3.Text = "00.00"; ctxtdelgrate3.Text = "00.00"; ctxtfutrate3.Text = "00.00"; ctxtoptionrate3.Text = "00.00";
                            SubBrok3ReadOnly(true);
                        }
                        else SubBrok3ReadOnly(false);
                    }
                }
            }
        }
        private void ctxtsubcode4_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue != null)
            {
                RemissierDetail1Context.Subrok14 = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (ctxtsubcode4 != null)
                {
                    var SelectedSubCode = _GetSubBrok3.Where(j => j.Clientcode == e.EditValue.ToString()).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname4.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                        {
                            ctxtjobbingrate4.Text = "00.00"; ctxtdelgrate4.Text = "00.00"; ctxtfutrate4.Text = "00.00"; ctxtoptionrate4.Text = "00.00";
                            SubBrok4ReadOnly(true);
                        }
                        else SubBrok4ReadOnly(false);
                    }
                }
            }
        }
        /// <summary>
        /// Copies the chosen note into the model only when the popup returns a non-null value. A
        /// null value leaves the earlier note unchanged.
        /// </summary>
        private void CtxtClientnotes_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue?.ToString() != null) RemissierDetail1Context.cClientnotes = e.EditValue.ToString();
        }
        private void ctxtjobbingrate1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtdelgrate1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtfutrate1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtoptionrate1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtjobbingrate2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtdelgrate2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtfutrate2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtoptionrate2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtjobbingrate3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtdelgrate3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtfutrate3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtoptionrate3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtjobbingrate4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtdelgrate4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtfutrate4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        private void ctxtoptionrate4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) { if (UserAction.CrudState != null) { } }
        /// <summary>
        /// The whole text must equal one of the five tokens exactly, compared case-sensitively.
        /// Both "*base*" and "*BASE* 2" show the message. The message does not change the text or
        /// the focus.
        /// </summary>
        private void ctxtfuturetrades_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtfuturetrades.Text))
            {
                if (!ctxtfuturetrades.Text.Equals("*BASE*") & !ctxtfuturetrades.Text.Equals("*FLOOR*") & !ctxtfuturetrades.Text.Equals("*BS+OR*") & !ctxtfuturetrades.Text.Equals("*BSDED*") & !ctxtfuturetrades.Text.Equals("*TO*"))
                {
                    AppControls.MessageHelper.Show("Business Rule should begin with *BASE* or *FLOOR* or *BS+OR* or *BSDED*  or *TO*", "Message Box", ctxtfuturetrades);
                }
            }
        }
        /// <summary>
        /// Same exact-token check for the option segment box.
        /// </summary>
        private void ctxtoptiontrades_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtoptiontrades.Text))
            {
                if (!ctxtoptiontrades.Text.Equals("*BASE*") & !ctxtoptiontrades.Text.Equals("*FLOOR*") & !ctxtoptiontrades.Text.Equals("*BS+OR*") & !ctxtoptiontrades.Text.Equals("*BSDED*") & !ctxtoptiontrades.Text.Equals("*TO*"))
                {
                    AppControls.MessageHelper.Show("Business Rule should begin with *BASE* or *FLOOR* or *BS+OR* or *BSDED*  or *TO*", "Message Box", ctxtoptiontrades);
                }
            }
        }
        /// <summary>
        /// The cash segment check is looser. The text must start with "*", and then either contain
        /// "*BASE*" anywhere or equal one of the other four tokens.
        /// </summary>
        private void ctxtcashsegment_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ctxtcashsegment.Text))
            {
                // Traces: "*BASE*+2" passes because it contains "*BASE*", "X*BASE*" fails the
                // StartsWith test, and "*FLOOR*2" fails because FLOOR must match exactly.
                if (!ctxtcashsegment.Text.StartsWith("*") || (!ctxtcashsegment.Text.Contains("*BASE*") & !ctxtcashsegment.Text.Equals("*FLOOR*") & !ctxtcashsegment.Text.Equals("*BS+OR*") & !ctxtcashsegment.Text.Equals("*BSDED*") & !ctxtcashsegment.Text.Equals("*TO*")))
                {
                    AppControls.MessageHelper.Show("Business Rule should begin with *BASE* or *FLOOR* or *BS+OR* or *BSDED*  or *GROSS*", "Message Box", ctxtcashsegment);
                }
            }
        }
        /// <summary>
        /// Acts only while CrudState is "Inserted" or "Updated" and the box is not blank. Clearing
        /// the box therefore leaves Csubrok11 holding its earlier code. Apart from that, it follows
        /// the popup handler: store the code, look it up, show the name and set the locks for slot
        /// 1 and the codes of slots 2 to 4.
        /// </summary>
        private void ctxtsubcode1_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode1.Text))
                    {
                        RemissierDetail1Context.Csubrok11 = !string.IsNullOrWhiteSpace(ctxtsubcode1.Text) ? ctxtsubcode1.Text : string.Empty;
                        if (ctxtsubcode1 != null && !string.IsNullOrWhiteSpace(ctxtsubcode1.Text))
                        {
                            // The == comparison is ordinal and exact, so a typed code finds its
                            // name only if it matches Clientcode character for character,
                            // including case.
                            var SelectedSubCode = _GetSubBrok1.Where(j => j.Clientcode == ctxtsubcode1.Text.ToString()).ToList();
                            if (SelectedSubCode.Count > 0)
                            {
                                // A matched row with no name shows an empty string rather than
                                // null.
                                ctxtsubname1.Text = SelectedSubCode.FirstOrDefault().Clientname != null ? SelectedSubCode.FirstOrDefault().Clientname : string.Empty;
                                RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                                {
                                    ctxtjobbingrate1.Text = "00.00"; ctxtdelgrate1.Text = "00.00"; ctxtfutrate1.Text = "00.00"; ctxtoptionrate1.Text = "00.00";
                                    ctxtsubcode2.IsReadOnly = true; ctxtsubcode3.IsReadOnly = true; ctxtsubcode4.IsReadOnly = true;
                                    SubBrok1ReadOnly(true);
                                }
                                else
                                {
                                    ctxtsubcode2.IsReadOnly = false; ctxtsubcode3.IsReadOnly = false; ctxtsubcode4.IsReadOnly = false;
                                    SubBrok1ReadOnly(false);
                                }
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 2 version. It updates Csubrok12 and the slot 2 fields from the first list.
        /// </summary>
        private void ctxtsubcode2_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode2.Text))
                    {
                        RemissierDetail1Context.Csubrok12 = !string.IsNullOrWhiteSpace(ctxtsubcode2.Text) ? ctxtsubcode2.Text : string.Empty;
                        if (ctxtsubcode2 != null)
                        {
                            var SelectedSubCode = _GetSubBrok1.Where(j => j.Clientcode == ctxtsubcode2.Text.ToString()).ToList();
                            if (SelectedSubCode.Count > 0)
                            {
                                ctxtsubname2.Text = SelectedSubCode.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                                {
                                    ctxtjobbingrate2.Text = "00.00"; ctxtdelgrate2.Text = "00.00"; ctxtfutrate2.Text = "00.00"; ctxtoptionrate2.Text = "00.00";
                                    SubBrok2ReadOnly(true);
                                }
                                else SubBrok2ReadOnly(false);
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 3 version. It updates Subrok13 and the slot 3 fields from the second list.
        /// </summary>
        private void ctxtsubcode3_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode3.Text))
                    {
                        RemissierDetail1Context.Subrok13 = !string.IsNullOrWhiteSpace(ctxtsubcode3.Text) ? ctxtsubcode3.Text : string.Empty;
                        if (ctxtsubcode3 != null)
                        {
                            var SelectedSubCode = _GetSubBrok3.Where(j => j.Clientcode == ctxtsubcode3.Text.ToString()).ToList();
                            if (SelectedSubCode.Count > 0)
                            {
                                ctxtsubname3.Text = SelectedSubCode.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                                {
                                    ctxtjobbingrate3.Text = "00.00"; ctxtdelgrate3.Text = "00.00"; ctxtfutrate3.Text = "00.00"; ctxtoptionrate3.Text = "00.00";
                                    SubBrok3ReadOnly(true);
                                }
                                else SubBrok3ReadOnly(false);
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 4 version. It updates Subrok14 and the slot 4 fields from the second list.
        /// </summary>
        private void ctxtsubcode4_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                {
                    if (!string.IsNullOrWhiteSpace(ctxtsubcode4.Text))
                    {
                        RemissierDetail1Context.Subrok14 = !string.IsNullOrWhiteSpace(ctxtsubcode4.Text) ? ctxtsubcode4.Text : string.Empty;
                        if (ctxtsubcode4 != null)
                        {
                            var SelectedSubCode = _GetSubBrok3.Where(j => j.Clientcode == ctxtsubcode4.Text.ToString()).ToList();
                            if (SelectedSubCode.Count > 0)
                            {
                                ctxtsubname4.Text = SelectedSubCode.FirstOrDefault().Clientname;
                                RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                                if (string.IsNullOrWhiteSpace(ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                                {
                                    ctxtjobbingrate4.Text = "00.00"; ctxtdelgrate4.Text = "00.00"; ctxtfutrate4.Text = "00.00"; ctxtoptionrate4.Text = "00.00";
                                    SubBrok4ReadOnly(true);
                                }
                                else SubBrok4ReadOnly(false);
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Passes the current cash segment text as the event sender when it is not blank. The
        /// futures and options buttons below do the same with their own boxes.
        /// </summary>
        private void btnCashCheck_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            var cashsegmentText = ctxtcashsegment.Text;
            if (!string.IsNullOrWhiteSpace(cashsegmentText)) RemiExchZoom1(cashsegmentText, new EventArgs());
        }
        private void btnFutCheck_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            var futuresText = ctxtfuturetrades.Text;
            if (!string.IsNullOrWhiteSpace(futuresText)) RemiExchZoom1(futuresText, new EventArgs());
        }
        private void btnOptCheck_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            var optionsText = ctxtoptiontrades.Text;
            if (!string.IsNullOrWhiteSpace(optionsText)) RemiExchZoom1(optionsText, new EventArgs());
        }
        /// <summary>
        /// No key filter is applied, so any key press while the box holds text raises RemiExchZoom1
        /// with the text the box holds at that moment.
        /// </summary>
        private void ctxtcashsegment_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            var cashsegmentText = ctxtcashsegment.Text;
            if (!string.IsNullOrWhiteSpace(cashsegmentText)) RemiExchZoom1(cashsegmentText, new EventArgs());
        }
        private void ctxtfuturetrades_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            var futuresText = ctxtfuturetrades.Text;
            if (!string.IsNullOrWhiteSpace(futuresText)) RemiExchZoom1(futuresText, new EventArgs());
        }
        private void ctxtoptiontrades_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            var optionsText = ctxtoptiontrades.Text;
            if (!string.IsNullOrWhiteSpace(optionsText)) RemiExchZoom1(optionsText, new EventArgs());
        }
        /// <summary>
        /// The sender must be a LookUpEdit whose items are ClientDetailSC. The code goes into
        /// Csubrok11 before the lookup, so it is stored even when the first list has no matching
        /// row. After that, the handler follows the same path as the popup handler for slot 1.
        /// </summary>
        private void ctxtsubcode1_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var myDataGridLookupEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (myDataGridLookupEdit.SelectedItem != null)
            {
                var _GetSubCode = (myDataGridLookupEdit.SelectedItem as Model.ClientDetailSC).Clientcode;
                RemissierDetail1Context.Csubrok11 = _GetSubCode;
                if (ctxtsubcode1 != null)
                {
                    var SelectedSubCode = _GetSubBrok1.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname1.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok11 = RemissierDetail1Context.Csubrok11;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode1.Text) && string.IsNullOrWhiteSpace(ctxtsubname1.Text))
                        {
                            ctxtjobbingrate1.Text = "00.00"; ctxtdelgrate1.Text = "00.00"; ctxtfutrate1.Text = "00.00"; ctxtoptionrate1.Text = "00.00";
                            ctxtsubcode2.IsReadOnly = true; ctxtsubcode3.IsReadOnly = true; ctxtsubcode4.IsReadOnly = true;
                            SubBrok1ReadOnly(true);
                        }
                        else
                        {
                            ctxtsubcode2.IsReadOnly = false; ctxtsubcode3.IsReadOnly = false; ctxtsubcode4.IsReadOnly = false;
                            SubBrok1ReadOnly(false);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Slot 2 selection: Csubrok12 is written, and a match in the first list sets the slot 2
        /// name and locks.
        /// </summary>
        private void ctxtsubcode2_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var myDataGridLookupEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (myDataGridLookupEdit.SelectedItem != null)
            {
                var _GetSubCode = (myDataGridLookupEdit.SelectedItem as Model.ClientDetailSC).Clientcode;
                RemissierDetail1Context.Csubrok12 = _GetSubCode;
                if (ctxtsubcode2 != null)
                {
                    var SelectedSubCode = _GetSubBrok1.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname2.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Csubrok12 = RemissierDetail1Context.Csubrok12;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode2.Text) && string.IsNullOrWhiteSpace(ctxtsubname2.Text))
                        {
                            ctxtjobbingrate2.Text = "00.00"; ctxtdelgrate2.Text = "00.00"; ctxtfutrate2.Text = "00.00"; ctxtoptionrate2.Text = "00.00";
                            SubBrok2ReadOnly(true);
                        }
                        else SubBrok2ReadOnly(false);
                    }
                }
            }
        }
        /// <summary>
        /// Slot 3 selection: Subrok13 is written, and a match in the second list sets the slot 3
        /// name and locks.
        /// </summary>
        private void ctxtsubcode3_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var myDataGridLookupEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (myDataGridLookupEdit.SelectedItem != null)
            {
                var _GetSubCode = (myDataGridLookupEdit.SelectedItem as Model.ClientDetailSC).Clientcode;
                RemissierDetail1Context.Subrok13 = _GetSubCode;
                if (ctxtsubcode3 != null)
                {
                    var SelectedSubCode = _GetSubBrok3.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname3.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok13 = RemissierDetail1Context.Subrok13;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode3.Text) && string.IsNullOrWhiteSpace(ctxtsubname3.Text))
                        {
                            ctxtjobbingrate3.Text = "00.00"; ctxtdelgrate3.Text = "00.00"; ctxtfutrate3.Text = "00.00"; ctxtoptionrate3.Text = "00.00";
                            SubBrok3ReadOnly(true);
                        }
                        else SubBrok3ReadOnly(false);
                    }
                }
            }
        }
        /// <summary>
        /// Slot 4 selection: Subrok14 is written, and a match in the second list sets the slot 4
        /// name and locks.
        /// </summary>
        private void ctxtsubcode4_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var myDataGridLookupEdit = sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit;
            if (myDataGridLookupEdit.SelectedItem != null)
            {
                var _GetSubCode = (myDataGridLookupEdit.SelectedItem as Model.ClientDetailSC).Clientcode;
                RemissierDetail1Context.Subrok14 = _GetSubCode;
                if (ctxtsubcode4 != null)
                {
                    var SelectedSubCode = _GetSubBrok3.Where(j => j.Clientcode == _GetSubCode).ToList();
                    if (SelectedSubCode.Count > 0)
                    {
                        ctxtsubname4.Text = SelectedSubCode.FirstOrDefault().Clientname;
                        RemissierDetail1Context.Subrok14 = RemissierDetail1Context.Subrok14;
                        if (string.IsNullOrWhiteSpace(ctxtsubcode4.Text) && string.IsNullOrWhiteSpace(ctxtsubname4.Text))
                        {
                            ctxtjobbingrate4.Text = "00.00"; ctxtdelgrate4.Text = "00.00"; ctxtfutrate4.Text = "00.00"; ctxtoptionrate4.Text = "00.00";
                            SubBrok4ReadOnly(true);
                        }
                        else SubBrok4ReadOnly(false);
                    }
                }
            }
        }
    }
}
