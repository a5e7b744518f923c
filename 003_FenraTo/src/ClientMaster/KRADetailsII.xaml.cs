/*
 * Shows and edits one client's lease, agreement, passport, licence, insurance, telephone,
 * registration, gas, society maintenance, voter ID, ration card, electricity and other-bill
 * details, bound to a Model.KraClientDetailsIISC object held in LayoutRoot.DataContext. The
 * constructor starts with an empty model and every editor locked. AddClick unlocks the editors,
 * and IsReadOnly locks them again, through ReadOnly(bool) plus the model's own IsReadOnly flag.
 * getRecord asks the master service for a client's record; the completion handler swaps the
 * returned object in as the model. While editing, each Validate handler enables or clears the
 * place and date fields that depend on a number or provider field, and Dispose tears all of this
 * down last.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using FenraTo.MasterProxy;
using System.Globalization;
using System.Windows.Threading;
using System.Data.SqlTypes;

using System.Runtime.Serialization;

using DevExpress.Xpf.Core;

using Model;

using System.ComponentModel;
using System.Windows.Controls.Primitives;

using DevExpress.XtraRichEdit.Model;
using DevExpress.Xpf.RichEdit;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.LayoutControl;

namespace FenraTo.ClientMaster
{
    [DataContract]
    public partial class KRADetailsII: AppControls.BaseControl, IBaseControl
    {
        /// <summary>
        /// The model lives only in LayoutRoot.DataContext, so reading it casts whatever the layout
        /// root currently holds. Setting it swaps the object that every editor inside LayoutRoot
        /// inherits as its DataContext.
        /// </summary>
        public Model.KraClientDetailsIISC KRADetailsIIContext { get { return (Model.KraClientDetailsIISC)LayoutRoot.DataContext; } set { LayoutRoot.DataContext = value; } }

        //setting app object
        App app = (App)Application.Current;

        /// <summary>
        /// Holds at most one live service client at a time. It is null before the first getRecord
        /// call and after Dispose.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;

        public KRADetailsII()
        {
            // Must run first: LayoutRoot and all named editors exist only after this call, and the
            // next two lines use them.
            InitializeComponent();
            KRADetailsIIContext = new Model.KraClientDetailsIISC();
            // Locks every editor, so a new control is view-only until AddClick unlocks it.
            ReadOnly(true);
        }

        /// <summary>
        /// Only the first character of UserAction is checked, against "I" and "U". Any other letter
        /// still unlocks the editors through ReadOnly(false) but leaves the model's IsReadOnly flag
        /// unchanged. An empty string makes Substring(0, 1) throw ArgumentOutOfRangeException.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // Runs before the letter test, so the editors are unlocked whatever action letter
            // arrives.
            ReadOnly(false);
            if (UserAction.Substring(0, 1) == "I")
            {
                // A missing model is created only while the tab container is inactive. When the
                // tab is active, the existing KRADetailsIIContext is used as it stands.
                if (!_TabContainer.TabActive)
                {
                    if (KRADetailsIIContext == null)
                        KRADetailsIIContext = new Model.KraClientDetailsIISC();
                }
               // Clears the model flag so the model reports itself as editable, matching the
               // editors unlocked above.
               KRADetailsIIContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                KRADetailsIIContext.IsReadOnly = false;
            }
        }

        /// <summary>
        /// Loads one client's record asynchronously; the result arrives in
        /// _MasterProxy_getKRADetailsIICompleted. A null or empty Clientcode does nothing at all:
        /// the current model and any pending request stay as they are.
        /// </summary>
        public void getRecord(int RecordNo,string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only while the tab container is inactive, but
                // the completion handler clears it in every case.
                if (!_TabContainer.TabActive)
                    IsLoading = true;
                // The model is replaced with an empty one before the request is sent. If the reply
                // fails or is empty, the form then shows blanks rather than the previous client's
                // data.
                KRADetailsIIContext = new Model.KraClientDetailsIISC();
                if (_MasterProxy != null)
                {
                    // Detaching the handler before Abort means the old client can no longer call
                    // back into this control. A reply to an earlier request therefore cannot
                    // overwrite the record asked for now.
                    _MasterProxy.getKRADetailsIICompleted -= _MasterProxy_getKRADetailsIICompleted;
                    _MasterProxy.Abort();
                }
                // Each request gets its own client from ServiceFactory, so at most one request is
                // outstanding per control.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getKRADetailsIICompleted += new EventHandler<FenraTo.MasterProxy.getKRADetailsIICompletedEventArgs>(_MasterProxy_getKRADetailsIICompleted);
                _MasterProxy.getKRADetailsIIAsync(RecordNo,Clientcode);
            }
        }

        /// <summary>
        /// Completion callback for getKRADetailsIIAsync. It replaces the model only when the call
        /// succeeded and at least one record came back.
        /// </summary>
        void _MasterProxy_getKRADetailsIICompleted(object sender, FenraTo.MasterProxy.getKRADetailsIICompletedEventArgs e)
        {
            List<KraClientDetailsIISC> clientChecklist = null;
            // Cleared before any check, so the loading indicator also stops on an error or an
            // empty reply.
            IsLoading = false;

            // Goes on only when DeCompressor.ErrorHandle returns true for e.Error. Otherwise the
            // empty model set in getRecord stays bound.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // DeCompressor.Execute fills clientChecklist from e.Result. Only element 0 is
                // used: a list of three records shows the first and drops the other two. A failed
                // Execute, a null list or an empty list leaves the empty model in place.
                if (DeCompressor.Execute(e.Result, out clientChecklist) && clientChecklist != null && clientChecklist.Count > 0)
                {
                    KRADetailsIIContext = clientChecklist[0];
                    // Exact, case-sensitive comparison with "Updated"; any other value, null
                    // included, marks the model read-only. Only the model flag changes here; the
                    // editors' own IsReadOnly values are set separately by ReadOnly(bool).
                    if(UserAction.CrudState=="Updated")
                    {
                        KRADetailsIIContext.IsReadOnly = false;
                    }
                    else
                    {
                        KRADetailsIIContext.IsReadOnly = true;
                    }
                }
            }
        }

        /// <summary>
        /// Locks both layers at once: the model flag and every editor. It undoes AddClick and
        /// expects KRADetailsIIContext to be non-null.
        /// </summary>
        public void IsReadOnly()
        {
            KRADetailsIIContext.IsReadOnly = true;
            ReadOnly(true);
        }

        /// <summary>
        /// Sets IsReadOnly on every editor of the form in one pass and leaves their values
        /// untouched. This overrides the per-field locks made by the Validate handlers:
        /// ReadOnly(false) also unlocks the place and date fields of a document whose number is
        /// blank. A new editor added to the form must be listed here to follow lock and unlock.
        /// </summary>
        void ReadOnly(bool IsFlag)
        {
            txtleaseno.IsReadOnly = IsFlag;
            txtplaceoflease.IsReadOnly = IsFlag;
            dtoflease.IsReadOnly = IsFlag;
            txtagreementno.IsReadOnly = IsFlag;
            txtplaceagreement.IsReadOnly = IsFlag;
            dtofagreement.IsReadOnly = IsFlag;

            //id proof
            txtplaceofpassport.IsReadOnly = IsFlag;
            ctxtPassportNo.IsReadOnly = IsFlag;
            dtofpassportissue.IsReadOnly = IsFlag;
            dtofpassportexpiry.IsReadOnly = IsFlag;
            txtlicenseno.IsReadOnly = IsFlag;
            txtplaceoflicenseno.IsReadOnly = IsFlag;
            dtoflicenseissue.IsReadOnly = IsFlag;
            dtoflicenseexpiry.IsReadOnly = IsFlag;
            txtpolicyno.IsReadOnly = IsFlag;
            txtinsurancename.IsReadOnly = IsFlag;
            dtofpolicy.IsReadOnly = IsFlag;
            txtbillno.IsReadOnly = IsFlag;
            txttelprovider.IsReadOnly = IsFlag;
            dtoftelbillno.IsReadOnly = IsFlag;
            txtregno.IsReadOnly = IsFlag;
            txtplaceofreg.IsReadOnly = IsFlag;
            dtregidate.IsReadOnly = IsFlag;
            txtregauthority.IsReadOnly = IsFlag;
            txtgasprovider.IsReadOnly = IsFlag;
            txtgasbillno.IsReadOnly = IsFlag;
            dtofgasbill.IsReadOnly = IsFlag;
            txtnameofsociety.IsReadOnly = IsFlag;
            txtbillmaintno.IsReadOnly = IsFlag;
            dtofbillmaint.IsReadOnly = IsFlag;
            txtplaceofvoterid.IsReadOnly = IsFlag;
            txtvoterid.IsReadOnly = IsFlag;
            dtofvoteridissue.IsReadOnly = IsFlag;
            txtplaceofrationcard.IsReadOnly = IsFlag;
            txtrationcardno.IsReadOnly = IsFlag;
            dtofrationcard.IsReadOnly = IsFlag;
            txtelectrityprovider.IsReadOnly = IsFlag;
            txtelecbillno.IsReadOnly = IsFlag;
            dtofelectbillno.IsReadOnly = IsFlag;

            txtotherservice.IsReadOnly = IsFlag;
            txtotherbillno.IsReadOnly = IsFlag;
            dtofbillother.IsReadOnly = IsFlag;
        }

        public void IntializeCRUD()
        {

        }

        /// <summary>
        /// Runs on the passport expiry editor's Validate event; Dispose detaches it from
        /// dtofpassportexpiry.Validate. Both dates start as default DateTime (1 January of year 1).
        /// Each is parsed only when the validation source is EditFinished and its display text is
        /// not blank. The text first goes through FenraTo.Helper.year4Dig, then must match
        /// dd/MM/yyyy under en-GB, or ParseExact throws FormatException.
        /// </summary>
        void dtofpassportexpiry_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DateTime passportissuedate = new DateTime();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished)
            {
                if (!string.IsNullOrWhiteSpace(dtofpassportissue.DisplayText))
                {
                    passportissuedate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtofpassportissue.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            // Parsed on the same EditFinished condition as the issue date. For any other
            // validation source both dates stay at year 1.
            DateTime passportexpirydate = new DateTime();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished)
            {
                if (!string.IsNullOrWhiteSpace(dtofpassportexpiry.DisplayText))
                {
                    passportexpirydate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtofpassportexpiry.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            // TimeSpan.Days gives whole days, cut toward zero. Example: issue 10/05/2020 and
            // expiry 09/05/2020 give -1 and raise the alert; equal dates give 0 and pass. A blank
            // issue date stays at year 1, so the difference is positive and no alert is raised.
            var passportdays = (passportexpirydate - passportissuedate).Days;
            if (passportdays < 0)
            {
                // The handler only warns. It does not set e.IsValid or change either date, so the
                // entered values stay as typed.
                MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date", "Alert Message", dtofpassportexpiry);
            }
        }

        /// <summary>
        /// Same check as the passport handler, applied to the driving-licence issue and expiry
        /// editors. It runs on dtoflicenseexpiry's Validate event and parses both texts as
        /// dd/MM/yyyy under en-GB only when the source is EditFinished.
        /// </summary>
        void dtoflicenseexpiry_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DateTime licenceissuedate=new DateTime ();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished)
            {
                if (!string.IsNullOrWhiteSpace(dtoflicenseissue.DisplayText))
                {
                    licenceissuedate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtoflicenseissue.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            DateTime licenceexpirydate = new DateTime ();
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished)
            {
                if (!string.IsNullOrWhiteSpace(dtoflicenseexpiry.DisplayText))
                {
                    licenceexpirydate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtoflicenseexpiry.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
            // Example: issue 01/03/2021 and expiry 28/02/2021 give -1, which raises the alert;
            // expiry 01/03/2021 gives 0, which passes.
            var licencedays = (licenceexpirydate - licenceissuedate).Days;

            if (licencedays< 0)
            {
                MessageHelper.Show("Driving License Issue Date can not be greater than Expiry Date", "Alert Message", dtoflicenseexpiry);
            }
        }

        /// <summary>
        /// Validate handler for the lease number, and the model for the gate handlers that follow.
        /// A blank number locks and empties its dependent place and date; a filled number unlocks
        /// them and moves focus to the first one. Each later handler differs only in which fields
        /// it gates and where focus goes.
        /// </summary>
        void txtleaseno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Gating runs only while UserAction.CrudState is set to a non-blank value and the
            // editor reports EditFinished. Validation from any other source leaves the dependent
            // fields as they are.
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    // Blank lease number: the place and date are locked and their values dropped
                    // from the model, so no place or date is kept for a lease that no longer
                    // exists.
                    if (string.IsNullOrWhiteSpace(txtleaseno.Text))
                    {
                        txtplaceoflease.IsReadOnly = true;
                        dtoflease.IsReadOnly = true;
                        // Only the date editor's text is cleared directly; for the place, only the
                        // model property Cplaceoflease is emptied.
                        dtoflease.Text = null;
                        this.KRADetailsIIContext.Cplaceoflease = string.Empty;
                        this.KRADetailsIIContext.Dtplacelease = null;
                        // Focus moves through the dispatcher, so it runs after this validation
                        // pass returns rather than inside it. With the lease blank, focus skips
                        // the two locked fields and lands on the agreement number.
                        this.Dispatcher.BeginInvoke(() => {
                            txtagreementno.Focus();
                        });
                    }
                    else
                    {
                        // Both dependents are unlocked before focus moves to the lease place.
                        txtplaceoflease.IsReadOnly = false;
                        dtoflease.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtplaceoflease.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Agreement number gates its place and date. Unlike the lease handler, a blank agreement
        /// number clears and locks them but does not move focus.
        /// </summary>
        void txtagreementno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtagreementno.Text))
                    {
                        // Cplaceofagreement and Dtofagreement are emptied in the model before the
                        // editors are locked.
                        this.KRADetailsIIContext.Cplaceofagreement = string.Empty;
                        this.KRADetailsIIContext.Dtofagreement = null;
                        txtplaceagreement.IsReadOnly = true;
                        dtofagreement.Text = null;
                        dtofagreement.IsReadOnly = true;
                    }
                    else
                    {
                        txtplaceagreement.IsReadOnly = false;
                        dtofagreement.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => {
                            txtplaceagreement.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Passport number gates three editors: place, issue date and expiry date. A blank number
        /// clears both date texts, so the expiry check above then finds blank display text for both
        /// dates.
        /// </summary>
        void ctxtPassportNo_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(ctxtPassportNo.Text))
                    {
                        txtplaceofpassport.IsReadOnly = true;
                        dtofpassportissue.Text = null;
                        dtofpassportexpiry.Text = null;
                        dtofpassportissue.IsReadOnly = true;
                        dtofpassportexpiry.IsReadOnly = true;
                        // Model properties Cpassportplace, Dtpassportissue and Dtpassportexpiry
                        // are cleared to match the emptied editors.
                        this.KRADetailsIIContext.Cpassportplace = string.Empty;
                        this.KRADetailsIIContext.Dtpassportissue=null;
                        this.KRADetailsIIContext.Dtpassportexpiry = null;

                    }
                    else
                    {
                        txtplaceofpassport.IsReadOnly = false;
                        dtofpassportissue.IsReadOnly = false;
                        dtofpassportexpiry.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => {
                            txtplaceofpassport.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Licence number gates the licence place, issue date and expiry date, in the same way as
        /// the passport number.
        /// </summary>
        void txtlicenseno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtlicenseno.Text))
                    {
                        txtplaceoflicenseno.IsReadOnly = true;
                        dtoflicenseissue.Text = null;
                        dtoflicenseexpiry.Text = null;
                        dtoflicenseissue.IsReadOnly = true;
                        dtoflicenseexpiry.IsReadOnly = true;
                        // Cdrivissueplace, Dtdrilicnovexpiry and Dtdrivlicnoissue are the model
                        // properties behind the three licence dependents.
                        this.KRADetailsIIContext.Cdrivissueplace = string.Empty;
                        this.KRADetailsIIContext.Dtdrilicnovexpiry = null;
                        this.KRADetailsIIContext.Dtdrivlicnoissue = null;

                    }
                    else
                    {
                        txtplaceoflicenseno.IsReadOnly = false;
                        dtoflicenseissue.IsReadOnly = false;
                        dtoflicenseexpiry.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => {
                            txtplaceoflicenseno.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// The insurer name gates the policy number and policy date; the name field itself stays
        /// editable. A blank name empties Cinsurancepolicyno and Dtinsurancepolicy in the model.
        /// </summary>
        void txtinsurancename_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtinsurancename.Text))
                    {
                        this.KRADetailsIIContext.Cinsurancepolicyno = string.Empty;
                        this.KRADetailsIIContext.Dtinsurancepolicy = null;
                        txtpolicyno.IsReadOnly = true;
                        dtofpolicy.Text = null;
                        dtofpolicy.IsReadOnly = true;
                    }
                    else
                    {
                        txtpolicyno.IsReadOnly = false;
                        dtofpolicy.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtpolicyno.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// The telephone provider gates the telephone bill number and bill date. A blank provider
        /// empties Ctellbillno and Dttellno.
        /// </summary>
        void txttelprovider_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txttelprovider.Text))
                    {
                        txtbillno.IsReadOnly = true;
                        dtoftelbillno.Text = null;
                        dtoftelbillno.IsReadOnly = true;
                        this.KRADetailsIIContext.Ctellbillno = string.Empty;
                        this.KRADetailsIIContext.Dttellno = null;

                    }
                    else
                    {
                        txtbillno.IsReadOnly = false;
                        dtoftelbillno.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtbillno.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// Registration number gates three editors: place, date and authority. A blank number
        /// empties Regiplace, Cregiauthority and Dtregidate. Focus then goes to the registration
        /// place when the number is filled.
        /// </summary>
        void txtregno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtregno.Text))
                    {
                        txtplaceofreg.IsReadOnly = true;
                        dtregidate.Text = null;
                        dtregidate.IsReadOnly = true;
                        txtregauthority.IsReadOnly = true;
                        this.KRADetailsIIContext.Regiplace = string.Empty;
                        this.KRADetailsIIContext.Cregiauthority = string.Empty;
                        this.KRADetailsIIContext.Dtregidate = null;

                    }
                    else
                    {
                        txtplaceofreg.IsReadOnly = false;
                        dtregidate.IsReadOnly = false;
                        txtregauthority.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtplaceofreg.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// The gas provider gates the gas bill number and bill date. A blank provider empties
        /// Cgasbillno and Dtgasbilldate.
        /// </summary>
        void txtgasprovider_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtgasprovider.Text))
                    {
                        txtgasbillno.IsReadOnly = true;
                        dtofgasbill.Text = null;
                        dtofgasbill.IsReadOnly = true;
                        this.KRADetailsIIContext.Cgasbillno = string.Empty;
                        this.KRADetailsIIContext.Dtgasbilldate = null;

                    }
                    else
                    {
                        txtgasbillno.IsReadOnly = false;
                        dtofgasbill.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtgasbillno.Focus();
                        });
                    }
                }
            }
        }

        /// <summary>
        /// The society name gates the maintenance bill number and date. A blank name empties
        /// Cbillmaintno and Dtbillmaint.
        /// </summary>
        void txtnameofsociety_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtnameofsociety.Text))
                    {
                        txtbillmaintno.IsReadOnly = true;
                        dtofbillmaint.Text = null;
                        dtofbillmaint.IsReadOnly = true;
                        this.KRADetailsIIContext.Cbillmaintno = string.Empty;
                        this.KRADetailsIIContext.Dtbillmaint = null;

                    }
                    else
                    {
                        txtbillmaintno.IsReadOnly = false;
                        dtofbillmaint.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtbillmaintno.Focus();

                        });
                    }
                }
            }
        }

        /// <summary>
        /// Voter ID gates its place and issue date. A blank ID empties Cvoterplace and
        /// Dtvoterissue.
        /// </summary>
        void txtvoterid_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtvoterid.Text))
                    {
                        txtplaceofvoterid.IsReadOnly = true;
                        dtofvoteridissue.Text = null;
                        dtofvoteridissue.IsReadOnly = true;
                        this.KRADetailsIIContext.Cvoterplace = string.Empty;
                        this.KRADetailsIIContext.Dtvoterissue = null;

                    }
                    else
                    {
                        txtplaceofvoterid.IsReadOnly = false;
                        dtofvoteridissue.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtplaceofvoterid.Focus();

                        });
                    }
                }
            }
        }

        /// <summary>
        /// Ration card number gates its place and issue date. A blank number empties
        /// Crationcardplace and Dtrationcardissue.
        /// </summary>
        void txtrationcardno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtrationcardno.Text))
                    {
                        txtplaceofrationcard.IsReadOnly = true;
                        dtofrationcard.Text = null;
                        dtofrationcard.IsReadOnly = true;
                        this.KRADetailsIIContext.Crationcardplace = string.Empty;
                        this.KRADetailsIIContext.Dtrationcardissue = null;

                    }
                    else
                    {
                        txtplaceofrationcard.IsReadOnly = false;
                        dtofrationcard.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtplaceofrationcard.Focus();

                        });
                    }
                }
            }
        }

        /// <summary>
        /// The electricity provider gates the electricity bill number and date. A blank provider
        /// empties Celectricitybillno and Dtelectricitybill.
        /// </summary>
        void txtelectrityprovider_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtelectrityprovider.Text))
                    {
                        txtelecbillno.IsReadOnly = true;
                        dtofelectbillno.Text = null;
                        dtofelectbillno.IsReadOnly = true;
                        this.KRADetailsIIContext.Celectricitybillno = string.Empty;
                        this.KRADetailsIIContext.Dtelectricitybill = null;

                    }
                    else
                    {
                        txtelecbillno.IsReadOnly = false;
                        dtofelectbillno.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtelecbillno.Focus();

                        });
                    }
                }
            }
        }


        /// <summary>
        /// The other-service name gates the other bill number and bill date. A blank name empties
        /// COtherbillno and Dbilldate.
        /// </summary>
        void txtotherservice_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditFinished
                   && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtotherservice.Text))
                    {
                        txtotherbillno.IsReadOnly = true;
                        dtofbillother.Text = null;
                        dtofbillother.IsReadOnly = true;
                        this.KRADetailsIIContext.COtherbillno = string.Empty;
                        this.KRADetailsIIContext.Dbilldate = null;

                    }
                    else
                    {
                        txtotherbillno.IsReadOnly = false;
                        dtofbillother.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtotherbillno.Focus();

                        });
                    }
                }
            }
        }


        public string GetTitle()
        {
            return "KRA Details II";
        }

        /// <summary>
        /// Initial focus goes to the lease number. That is the first gate field, so the lease place
        /// and date unlock as soon as a number is entered there.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return txtleaseno; }
        }

        /// <summary>
        /// Releases the service client, event subscriptions, editor state and references. After
        /// this call every named editor and LayoutRoot are null, so no other member of this control
        /// can be used without a NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Any outstanding getKRADetailsIIAsync call is aborted before the handler is
                // detached and the client dropped.
                _MasterProxy.Abort();
                _MasterProxy.getKRADetailsIICompleted -= _MasterProxy_getKRADetailsIICompleted;
               
                _MasterProxy = null;
            }

            // The *_LostFocus handlers are attached to the editors' Validate events, not to
            // LostFocus, as these removals show.
            txtleaseno.Validate -= txtleaseno_LostFocus;
            txtagreementno.Validate -= txtagreementno_LostFocus;
            txtinsurancename.Validate -= txtinsurancename_LostFocus;
            txttelprovider.Validate -= txttelprovider_LostFocus;
            txtnameofsociety.Validate -= txtnameofsociety_LostFocus;
            txtelectrityprovider.Validate -= txttelprovider_LostFocus;
            ctxtPassportNo.Validate -= ctxtPassportNo_LostFocus;
            dtofpassportexpiry.Validate -= dtofpassportexpiry_LostFocus;
            txtlicenseno.Validate -= txtlicenseno_LostFocus;
            dtoflicenseexpiry.Validate -= dtoflicenseexpiry_LostFocus;
            txtregno.Validate -= txtregno_LostFocus;
            txtvoterid.Validate -= txtvoterid_LostFocus;
            
            txtrationcardno.Validate -= txtrationcardno_LostFocus;
            txtotherservice.Validate -= txtotherservice_LostFocus;

            // Tooltips, masks and texts are cleared while the editors are still reachable, before
            // the fields that point to them are set to null below.
            txtregno.ToolTip = null;
            txtnameofsociety.ToolTip = null;
            txtgasprovider.ToolTip = null;
            txtbillmaintno.ToolTip = null;
            txtrationcardno.ToolTip = null;

            txtplaceofvoterid.ToolTip = null;
            txtvoterid.ToolTip = null;
            txtplaceofrationcard.ToolTip = null;
            txtplaceofreg.ToolTip = null;
            txtregauthority.ToolTip = null;
            txtgasbillno.ToolTip = null;
            txttelprovider.ToolTip = null;
            txtbillno.ToolTip = null;
            txtelectrityprovider.ToolTip = null;
            txtplaceofpassport.ToolTip = null;
            ctxtPassportNo.ToolTip = null;
            txtelecbillno.ToolTip = null;
            txtplaceoflicenseno.ToolTip = null;
            txtlicenseno.ToolTip = null;
            txtinsurancename.ToolTip = null;
            txtpolicyno.ToolTip = null;
            txtplaceoflease.ToolTip = null;
            txtleaseno.ToolTip = null;
            txtplaceagreement.ToolTip = null;
            txtagreementno.ToolTip = null;
            txtotherservice.ToolTip = null;
            txtotherbillno.ToolTip = null;

            txtregno.Mask = null;
            txtnameofsociety.Mask = null;
            txtgasprovider.Mask = null;
            txtbillmaintno.Mask = null;
            txtrationcardno.Mask = null;

            txtplaceofvoterid.Mask = null;
            txtvoterid.Mask = null;
            txtplaceofrationcard.Mask = null;
            txtplaceofreg.Mask = null;
            txtregauthority.Mask = null;
            txtgasbillno.Mask = null;
            txttelprovider.Mask = null;
            txtbillno.Mask = null;
            txtelectrityprovider.Mask = null;
            txtelecbillno.Mask = null;

            txtplaceofpassport.Mask = null;
            ctxtPassportNo.Mask = null;

            txtplaceoflicenseno.Mask = null;
            txtlicenseno.Mask = null;

            txtinsurancename.Mask = null;
            txtpolicyno.Mask = null;

            txtplaceoflease.Mask = null;
            txtleaseno.Mask = null;
            txtplaceagreement.Mask = null;
            txtagreementno.Mask = null;

            txtotherservice.Mask = null;
            txtotherbillno.Mask = null;
          

            txtleaseno.Text = null;
            txtplaceoflease.Text = null;
            txtagreementno.Text = null;
            txtplaceagreement.Text = null;
            txtinsurancename.Text = null;
            txtpolicyno.Text = null;
            txttelprovider.Text = null;
            txtbillno.Text = null;
            txtgasbillno.Text = null;
            txtnameofsociety.Text = null;
            txtbillmaintno.Text = null;


            txtelectrityprovider.Text = null;
            txtelecbillno.Text = null;
            ctxtPassportNo.Text = null;
            txtplaceofpassport.Text = null;
            txtlicenseno.Text = null;
            txtplaceoflicenseno.Text = null;
            txtregno.Text = null;
            txtplaceofreg.Text = null;
            txtregauthority.Text = null;
            txtvoterid.Text = null;
            txtplaceofvoterid.Text = null;
            txtrationcardno.Text = null;
            txtplaceofrationcard.Text = null;


            txtotherservice.Text = null;
            txtotherbillno.Text = null;

            // Nulling the named fields drops this control's own references to its editors and
            // layout groups.
            txtregno = null;
            txtnameofsociety = null;
            txtgasprovider = null;
            txtbillmaintno = null;
            txtrationcardno = null;

            txtplaceofvoterid = null;
            txtvoterid = null;
            txtplaceofrationcard = null;
            txtplaceofreg = null;
            txtregauthority = null;
            txtgasbillno = null;
            txttelprovider = null;
            txtbillno = null;
            txtelectrityprovider = null;
            txtplaceofpassport = null;
            ctxtPassportNo = null;
            txtelecbillno = null;
            txtplaceoflicenseno = null;
            txtlicenseno = null;
            txtinsurancename = null;
            txtpolicyno = null;
            txtplaceoflease = null;
            txtleaseno = null;
            txtplaceagreement = null;
            txtagreementno = null;
            txtotherservice = null;
            txtotherbillno = null;

            dtoflease.EditValue = null;

            dtoflease = null;
            dtofagreement = null;
            dtofpassportissue = null;
            dtofpassportexpiry=null;
            dtoflicenseissue = null;
            dtoflicenseexpiry = null;
            dtofpolicy = null;
            dtoftelbillno = null;
            dtofgasbill = null;
            dtofbillmaint = null;
            dtofelectbillno = null;
            dtregidate= null;
            dtofvoteridissue = null;
            dtofrationcard = null;
            dtofbillother = null;

            layGrp1 = null;
            layGrp2 = null;
            layGrp3 = null;
            layGrp4 = null;
            layGrp5 = null;
            layGrp6 = null;
            layGrp7 = null;
            layGrp8 = null;
            layGrp9 = null;
            layGrp10 = null;
            layGrp11 = null;
            layGrp12 = null;
            layGrp14 = null;
            layGrp15 = null;
            layGrp16 = null;
            layGrp17 = null;
            layGrp18 = null;
            layGrp19 = null;
            layGrp20 = null;
            layGrp21 = null;
            layGrp22 = null;
            layGrp23=null;

             // InitializeComponent returns at once while _contentLoaded is true. Resetting it lets
             // a later InitializeComponent call load the XAML again.
             _contentLoaded = false;
             _CurrActionControl = null;
            _CurrActionControl1 = null;
             _CurrCRUDControl = null;

             // The model is released from the layout root before LayoutRoot itself is dropped.
             // From here on, the KRADetailsIIContext getter cannot be used.
             LayoutRoot.DataContext=null;
             LayoutRoot=null;
        }
    }
}
