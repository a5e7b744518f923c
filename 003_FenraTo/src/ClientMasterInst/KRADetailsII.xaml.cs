/*
 * Shows a client's second set of KRA detail fields in an editor form, loads them from the master
 * service by record number and client code, and switches the form between locked and editable.
 * getRecord replaces any pending service client and starts an async fetch. Its completion handler
 * puts the first returned row into the layout's data context, whose IsReadOnly flag follows
 * UserAction.CrudState. AddClick and IsReadOnly unlock or lock the context flag, and the editors
 * through ReadOnly. Validate handlers on the key fields enable, clear or focus the place and date
 * fields that go with them, and two handlers compare issue and expiry dates; Dispose aborts the
 * service call, detaches handlers and leaves the editor fields null.
 */
using AppControls;
using Model;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Windows;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation.Native;
using System.Runtime.Serialization;
using System.Globalization;
using System.Windows.Controls;
using System.Windows.Threading;

namespace FenraTo.ClientMasterInst
{
    #region Client KRA Details II        -- 31-Mar-2017 
    [DataContract]
    public partial class KRADetailsII : BaseControl, IBaseControl
    {
        #region Local Variables -- 31-Mar-2017 

        // Declaring new bocx object for holding controls context  -- 31-Mar-2017 
        public Model.KraClientDetailsIISC KRADetailsIIContext
        {
            // The context lives in LayoutRoot.DataContext rather than a field. Reading it before a
            // record or new object is assigned, or after Dispose clears it, yields null, and a
            // DataContext of any other type throws InvalidCastException on the cast.
            get { return (Model.KraClientDetailsIISC)LayoutRoot.DataContext; }
            // Assigning a new object here is how loaded or fresh records reach the form; elements
            // under LayoutRoot that bind to the inherited data context pick up the new instance.
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// _MasterProxy holds at most one live service client. getRecord and Dispose detach and
        /// abort it before it is replaced or dropped.
        /// </summary>
        private App app = (App)Application.Current; private MasterServiceClient _MasterProxy = null;

        #endregion

        #region Constructor  -- 31-Mar-2017 

        public KRADetailsII()
        {
            // InitializeComponent must run first because the next lines touch LayoutRoot and the
            // named editors it creates.
            this.InitializeComponent();            
            // Start with an empty context so AddClick and the Validate handlers have an object to
            // write into before any record is loaded.
            KRADetailsIIContext = new Model.KraClientDetailsIISC();
            // A new form opens locked until AddClick unlocks it.
            ReadOnly(true);
        }

        #endregion

        #region Add Click  -- 31-Mar-2017 

        /// <summary>
        /// Unlocks the editors, then picks a branch by the first character of UserAction. "I" makes
        /// sure a context exists when the tab is not active and clears its IsReadOnly flag, and "U"
        /// clears the flag on the existing context. Any other letter leaves the context flag
        /// untouched. UserAction must be non-empty, or Substring throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public void AddClick(string UserAction)
        {
            ReadOnly(false);
            if (UserAction.Substring(0, 1) == "I")
            {
                if (_TabContainer.TabActive == false)
                {
                    // A fresh context is created only when the tab is inactive and none exists, so
                    // a context already holding entered values is kept.
                    if (KRADetailsIIContext == null)
                        KRADetailsIIContext = new Model.KraClientDetailsIISC();
                }
                KRADetailsIIContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // This branch does not create a context; it works on the record already loaded
                // into it.
                KRADetailsIIContext.IsReadOnly = false;
            }
        }

        #endregion

        #region get Record  -- 31-Mar-2017 

        /// <summary>
        /// Starts an asynchronous fetch of the record for RecordNo and Clientcode; the result
        /// arrives in _MasterProxy_getKRADetailsIICompleted. A null or empty Clientcode does
        /// nothing, leaving the current context and loading state as they are.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (!string.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is raised only while the tab is not active; the completion
                // handler clears it whatever the reply holds.
                if (_TabContainer.TabActive == false)
                    IsLoading = true;
                if (_MasterProxy != null)
                {
                    // Detaching the handler before aborting keeps the old client's completion,
                    // including one caused by the abort, from overwriting the context after a
                    // newer request has started.
                    _MasterProxy.getKRADetailsIICompleted -= _MasterProxy_getKRADetailsIICompleted;
                    _MasterProxy.Abort();
                }
                // A new client is created per request and subscribed before the call, so the
                // completion cannot be missed; the final null is the async userState.
                _MasterProxy = ServiceFactory.CreateMasterClient(); _MasterProxy.getKRADetailsIICompleted +=
                    _MasterProxy_getKRADetailsIICompleted; _MasterProxy.getKRADetailsIIAsync(RecordNo, Clientcode, null);
            }
        }

        /// <summary>
        /// This Method is used after getRecord.
        /// The Client KRA Details will load as per Client Code.
        /// </summary>
        void _MasterProxy_getKRADetailsIICompleted(object sender, getKRADetailsIICompletedEventArgs e)
        {
            // IsLoading is cleared before any check, so a failed or empty reply still ends the
            // loading state.
            List<Model.KraClientDetailsIISC> c; IsLoading = false;
            // The record is applied only when ErrorHandle accepts e.Error, Execute turns e.Result
            // into a list, and that list has at least one row. Otherwise the previous context
            // stays bound.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.KraClientDetailsIISC>>(e.Result, out c) && c != null && c.Count > 0)
            {
                // Only the first row is used; any further rows are ignored.
                KRADetailsIIContext = c[0];
                // A record loaded while CrudState is "Updated" stays editable; in any other state
                // it is flagged locked. Only the context flag changes here, and the editors' own
                // IsReadOnly values set by ReadOnly are left as they are.
                if (UserAction.CrudState == "Updated")
                {
                    KRADetailsIIContext.IsReadOnly = false;
                }
                else
                {
                    KRADetailsIIContext.IsReadOnly = true;
                }
            }
        }

        #endregion

        #region Is ReadOnly  -- 31-Mar-2017 
        /// <summary>
        /// This method is used for readonly all the controls
        /// </summary>
        public void IsReadOnly()
        {
            // Locks both layers, the context's IsReadOnly flag and the editors' IsReadOnly
            // property, so the two agree.
            KRADetailsIIContext.IsReadOnly = true; ReadOnly(true);
        }

        #endregion

        #region ReadOnly Update  -- 31-Mar-2017 

        /// <summary>
        /// Sets IsReadOnly to IsFlag directly on the text and date editors listed here, independent
        /// of the context flag. The Validate handlers later narrow this per group by relocking the
        /// dependent fields of an empty key field.
        /// </summary>
        private void ReadOnly(bool IsFlag)
        {
            txtleaseno.IsReadOnly = IsFlag; txtplaceoflease.IsReadOnly = IsFlag; dtoflease.IsReadOnly = IsFlag; txtagreementno.IsReadOnly = IsFlag;
            txtplaceagreement.IsReadOnly = IsFlag; dtofagreement.IsReadOnly = IsFlag; txtplaceofpassport.IsReadOnly = IsFlag; ctxtPassportNo.IsReadOnly = IsFlag;
            dtofpassportissue.IsReadOnly = IsFlag; dtofpassportexpiry.IsReadOnly = IsFlag; txtlicenseno.IsReadOnly = IsFlag; txtplaceoflicenseno.IsReadOnly = IsFlag;
            dtoflicenseissue.IsReadOnly = IsFlag; dtoflicenseexpiry.IsReadOnly = IsFlag; txtpolicyno.IsReadOnly = IsFlag; txtinsurancename.IsReadOnly = IsFlag;
            dtofpolicy.IsReadOnly = IsFlag; txtbillno.IsReadOnly = IsFlag; txttelprovider.IsReadOnly = IsFlag; dtoftelbillno.IsReadOnly = IsFlag;
            txtregno.IsReadOnly = IsFlag; txtplaceofreg.IsReadOnly = IsFlag; dtregidate.IsReadOnly = IsFlag; txtregauthority.IsReadOnly = IsFlag;
            txtgasprovider.IsReadOnly = IsFlag; txtgasbillno.IsReadOnly = IsFlag; dtofgasbill.IsReadOnly = IsFlag; txtnameofsociety.IsReadOnly = IsFlag;
            txtbillmaintno.IsReadOnly = IsFlag; dtofbillmaint.IsReadOnly = IsFlag; txtplaceofvoterid.IsReadOnly = IsFlag; txtvoterid.IsReadOnly = IsFlag;
            dtofvoteridissue.IsReadOnly = IsFlag; txtplaceofrationcard.IsReadOnly = IsFlag; txtrationcardno.IsReadOnly = IsFlag; dtofrationcard.IsReadOnly = IsFlag;
            txtelectrityprovider.IsReadOnly = IsFlag; txtelecbillno.IsReadOnly = IsFlag; dtofelectbillno.IsReadOnly = IsFlag; txtotherservice.IsReadOnly = IsFlag;
            txtotherbillno.IsReadOnly = IsFlag; dtofbillother.IsReadOnly = IsFlag;
        }

        #endregion

        #region Validate Update  -- 31-Mar-2017 

        /// <summary>
        /// Has no body, so calling it changes nothing.
        /// </summary>
        public void IntializeCRUD()
        {    }

        #endregion

        #region Events  -- 31-Mar-2017 

        /// <summary>
        /// Runs as the Validate handler of the passport expiry editor, which is the event Dispose
        /// detaches it from. Both dates start as DateTime.MinValue. Each is parsed as dd/MM/yyyy in
        /// the en-GB culture only when the update comes from losing focus and the editor shows
        /// text. Text not in that shape after Helper.year4Dig makes ParseExact throw
        /// FormatException. With expiry blank and issue filled, expiry stays MinValue, the
        /// difference is negative and the alert shows; with issue blank the alert cannot show.
        /// </summary>
        private void dtofpassportexpiry_LostFocus(object sender, ValidationEventArgs e)
        {
            DateTime dtIssue = new DateTime();
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtofpassportissue.DisplayText))
            {
                dtIssue = DateTime.ParseExact(Helper.year4Dig(dtofpassportissue.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            DateTime dtExpiry = new DateTime();
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtofpassportexpiry.DisplayText))
            {
                dtExpiry = DateTime.ParseExact(Helper.year4Dig(dtofpassportexpiry.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            // TimeSpan.Days gives the whole-day part of the difference. For example, issue
            // 10/05/2021 and expiry 09/05/2021 give -1 and raise the alert, while equal dates give
            // 0 and pass.
            int ttlSeconds = (dtExpiry - dtIssue).Days;
            if (ttlSeconds < 0)
            {
                // The handler only shows a message tied to the expiry editor; it does not mark e
                // invalid, so the entered value is kept.
                MessageHelper.Show("Passport Issue Date can not be greater than Expiry Date", "Alert Message", dtofpassportexpiry);
            }
        }

        /// <summary>
        /// Same check as the passport handler, applied to the driving license issue and expiry
        /// editors, with the same MinValue defaults and FormatException behaviour.
        /// </summary>
        private void dtoflicenseexpiry_LostFocus(object sender, ValidationEventArgs e)
        {
            DateTime dtIssue = new DateTime();
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtoflicenseissue.DisplayText))
            {
                dtIssue = DateTime.ParseExact(Helper.year4Dig(dtoflicenseissue.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            DateTime dtExpiry = new DateTime();
            if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(dtoflicenseexpiry.DisplayText))
            {
                dtExpiry = DateTime.ParseExact(Helper.year4Dig(dtoflicenseexpiry.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            int ttlSeconds = (dtExpiry - dtIssue).Days;
            if (ttlSeconds < 0)
            {
                MessageHelper.Show("Driving License Issue Date can not be greater than Expiry Date", "Alert Message", dtoflicenseexpiry);
            }
        }

        /// <summary>
        /// Runs as the Validate handler of the lease number editor. It acts only when a CRUD state
        /// is set and the update came from losing focus. An empty lease number locks and clears the
        /// lease place and date and blanks the matching context fields, then moves on to the
        /// agreement number. A filled one unlocks them and moves focus to the lease place.
        /// </summary>
        private void txtleaseno_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // CrudState.ToString() runs only after the null check above; a blank state string
                // counts as no add or edit in progress.
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtleaseno.Text))
                    {
                        txtplaceoflease.IsReadOnly = true; dtoflease.IsReadOnly = true; dtoflease.Text = null;
                        // Focus is queued through Dispatcher.BeginInvoke so it runs after the
                        // current focus change and validation finish instead of inside them. Among
                        // these handlers, only this one moves focus on the empty branch.
                        KRADetailsIIContext.Cplaceoflease = string.Empty; KRADetailsIIContext.Dtplacelease = null; this.Dispatcher.BeginInvoke(() => { txtagreementno.Focus(); });
                    }
                    else
                    {
                        txtplaceoflease.IsReadOnly = false; dtoflease.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtplaceoflease.Focus(); }); 
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern for the agreement number. An empty value locks and clears the agreement
        /// place and date in both editor and context, and a filled one unlocks them and focuses the
        /// agreement place. The empty branch leaves focus where the user sent it.
        /// </summary>
        private void txtagreementno_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {// This loop will execute when Add & Edit Button Has Been Click.
                    if (string.IsNullOrWhiteSpace(txtagreementno.Text))
                    {
                        KRADetailsIIContext.Cplaceofagreement = string.Empty; KRADetailsIIContext.Dtofagreement = null;
                        txtplaceagreement.IsReadOnly = true; dtofagreement.Text = null; dtofagreement.IsReadOnly = true;
                    }
                    else
                    {
                        txtplaceagreement.IsReadOnly = false; dtofagreement.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtplaceagreement.Focus();});
                    }
                }
            }
        }

        /// <summary>
        /// Passport number controls three dependents: place, issue date and expiry date. When the
        /// number is empty, the two dates are cleared on screen and in the context, and then
        /// locked.
        /// </summary>
        private void ctxtPassportNo_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(ctxtPassportNo.Text))
                    {
                        txtplaceofpassport.IsReadOnly = true; dtofpassportissue.Text = null; dtofpassportexpiry.Text = null; dtofpassportissue.IsReadOnly = true;
                        dtofpassportexpiry.IsReadOnly = true; KRADetailsIIContext.Cpassportplace = string.Empty; KRADetailsIIContext.Dtpassportissue = null; KRADetailsIIContext.Dtpassportexpiry = null;
                    }
                    else
                    {
                        txtplaceofpassport.IsReadOnly = false; dtofpassportissue.IsReadOnly = false; dtofpassportexpiry.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => { txtplaceofpassport.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Driving license number controls place, issue date and expiry date. They are cleared and
        /// locked together when the number is empty, and unlocked with focus on the place field
        /// otherwise.
        /// </summary>
        private void txtlicenseno_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtlicenseno.Text))
                    {
                        txtplaceoflicenseno.IsReadOnly = true; dtoflicenseissue.Text = null;
                        dtoflicenseexpiry.Text = null; dtoflicenseissue.IsReadOnly = true; dtoflicenseexpiry.IsReadOnly = true;
                        KRADetailsIIContext.Cdrivissueplace = string.Empty; KRADetailsIIContext.Dtdrilicnovexpiry = null; KRADetailsIIContext.Dtdrivlicnoissue = null;
                    }
                    else
                    {
                        txtplaceoflicenseno.IsReadOnly = false; dtoflicenseissue.IsReadOnly = false; dtoflicenseexpiry.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => { txtplaceoflicenseno.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Here the insurer name is the key. An empty name locks and clears the policy number and
        /// policy date, and a filled one unlocks them and focuses the policy number.
        /// </summary>
        private void txtinsurancename_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtinsurancename.Text))
                    {
                        txtpolicyno.IsReadOnly = true; dtofpolicy.Text = null; dtofpolicy.IsReadOnly = true;
                        KRADetailsIIContext.Cinsurancepolicyno = string.Empty; KRADetailsIIContext.Dtinsurancepolicy = null;
                    }
                    else
                    {
                        txtpolicyno.IsReadOnly = false; dtofpolicy.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtpolicyno.Focus(); });
                    }
                }
            }

        }

        /// <summary>
        /// Telephone provider is the key for the telephone bill number and date.
        /// </summary>
        private void txttelprovider_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txttelprovider.Text))
                    {
                        txtbillno.IsReadOnly = true; dtoftelbillno.Text = null; dtoftelbillno.IsReadOnly = true;
                        KRADetailsIIContext.Ctellbillno = string.Empty; KRADetailsIIContext.Dttellno = null;
                    }
                    else
                    {
                        txtbillno.IsReadOnly = false; dtoftelbillno.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtbillno.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Registration number controls three dependents: place, date and authority. Both text
        /// values in the context are reset to empty strings and the date to null.
        /// </summary>
        private void txtregno_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtregno.Text))
                    {
                        txtplaceofreg.IsReadOnly = true; dtregidate.Text = null; dtregidate.IsReadOnly = true; txtregauthority.IsReadOnly = true;
                        KRADetailsIIContext.Regiplace = string.Empty; KRADetailsIIContext.Cregiauthority = string.Empty;
                        KRADetailsIIContext.Dtregidate = null;
                    }
                    else
                    {
                        txtplaceofreg.IsReadOnly = false; dtregidate.IsReadOnly = false; txtregauthority.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => { txtplaceofreg.Focus();});
                    }
                }
            }
        }

        /// <summary>
        /// Gas provider is the key for the gas bill number and date.
        /// </summary>
        private void txtgasprovider_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtgasprovider.Text))
                    {
                        txtgasbillno.IsReadOnly = true; dtofgasbill.Text = null; dtofgasbill.IsReadOnly = true;
                        KRADetailsIIContext.Cgasbillno = string.Empty; KRADetailsIIContext.Dtgasbilldate = null;
                    }
                    else
                    {
                        txtgasbillno.IsReadOnly = false; dtofgasbill.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtgasbillno.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Society name is the key for the maintenance bill number and date.
        /// </summary>
        private void txtnameofsociety_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtnameofsociety.Text))
                    {
                        txtbillmaintno.IsReadOnly = true; dtofbillmaint.Text = null; dtofbillmaint.IsReadOnly = true;
                        KRADetailsIIContext.Cbillmaintno = string.Empty; KRADetailsIIContext.Dtbillmaint = null;
                    }
                    else
                    {
                        txtbillmaintno.IsReadOnly = false; dtofbillmaint.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtbillmaintno.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Voter ID controls its place and issue date.
        /// </summary>
        private void txtvoterid_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtvoterid.Text))
                    {
                        txtplaceofvoterid.IsReadOnly = true; dtofvoteridissue.Text = null; dtofvoteridissue.IsReadOnly = true;
                        KRADetailsIIContext.Cvoterplace = string.Empty; KRADetailsIIContext.Dtvoterissue = null;
                    }
                    else
                    {
                        txtplaceofvoterid.IsReadOnly = false; dtofvoteridissue.IsReadOnly = false;
                        this.Dispatcher.BeginInvoke(() => { txtplaceofvoterid.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Ration card number controls its place and issue date.
        /// </summary>
        private void txtrationcardno_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtrationcardno.Text))
                    {
                        txtplaceofrationcard.IsReadOnly = true; dtofrationcard.Text = null; dtofrationcard.IsReadOnly = true;
                        KRADetailsIIContext.Crationcardplace = string.Empty; KRADetailsIIContext.Dtrationcardissue = null;
                    }
                    else
                    {
                        txtplaceofrationcard.IsReadOnly = false; dtofrationcard.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtplaceofrationcard.Focus(); }); 
                    }
                }
            }
        }

        /// <summary>
        /// Electricity provider is the key for the electricity bill number and date.
        /// </summary>
        private void txtelectrityprovider_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtelectrityprovider.Text))
                    {
                        txtelecbillno.IsReadOnly = true; dtofelectbillno.Text = null; dtofelectbillno.IsReadOnly = true;
                        KRADetailsIIContext.Celectricitybillno = string.Empty; KRADetailsIIContext.Dtelectricitybill = null;
                    }
                    else
                    {
                        txtelecbillno.IsReadOnly = false; dtofelectbillno.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtelecbillno.Focus(); });
                    }
                }
            }
        }

        /// <summary>
        /// Other service name is the key for the other bill number and bill date.
        /// </summary>
        private void txtotherservice_LostFocus(object sender, ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (e.UpdateSource == UpdateEditorSource.LostFocus && !string.IsNullOrWhiteSpace(UserAction.CrudState.ToString()))
                {
                    if (string.IsNullOrWhiteSpace(txtotherservice.Text))
                    {
                        txtotherbillno.IsReadOnly = true; dtofbillother.Text = null; dtofbillother.IsReadOnly = true;
                        KRADetailsIIContext.COtherbillno = string.Empty; KRADetailsIIContext.Dbilldate = null;
                    }
                    else
                    {
                        txtotherbillno.IsReadOnly = false; dtofbillother.IsReadOnly = false; this.Dispatcher.BeginInvoke(() => { txtotherbillno.Focus();  });
                    }
                }
            }
        }

        #endregion

        #region IBase Control Methods  -- 31-Mar-2017 

        #region Get Title  -- 31-Mar-2017 

        public string GetTitle()
        {
            // Returns a fixed caption; no record data goes into it.
            return "KRA Details II";
        }

        #endregion

        #region Focusable Control  -- 31-Mar-2017 
        
        public Control DefaultFocusableControl
        {
            // Returns the lease number editor; after Dispose this field is null, so the property
            // then returns null.
            get { return txtleaseno; }
        }

        #endregion

        #region Dispose  -- 31-Mar-2017 

        /// <summary>
        /// Tears the control down in a fixed order. It aborts and drops the service client,
        /// detaches the Validate handlers, and clears tooltips, masks and texts. Then it nulls the
        /// editor and layout references. The earlier steps need the editors still assigned, so the
        /// nulling must stay last. After it, ReadOnly, the handlers and DefaultFocusableControl
        /// would find null fields.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // The client is aborted and its completion detached before the reference is
                // dropped, so an outstanding fetch no longer updates this control.
                _MasterProxy.Abort();
                _MasterProxy.getKRADetailsIICompleted -= _MasterProxy_getKRADetailsIICompleted;
                _MasterProxy = null;
            }
            // Removing a new delegate instance works because delegate equality compares target and
            // method, so it matches the one added for the same handler.
            txtleaseno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtleaseno_LostFocus);            
            txtagreementno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtagreementno_LostFocus);
            txtinsurancename.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtinsurancename_LostFocus);
            txttelprovider.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txttelprovider_LostFocus);
            txtnameofsociety.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtnameofsociety_LostFocus);
            txtelectrityprovider.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtelectrityprovider_LostFocus);
            ctxtPassportNo.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtPassportNo_LostFocus);
            dtofpassportexpiry.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtofpassportexpiry_LostFocus);
            txtlicenseno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtlicenseno_LostFocus);
            dtoflicenseexpiry.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtoflicenseexpiry_LostFocus);
            txtregno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtregno_LostFocus);
            txtvoterid.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtvoterid_LostFocus);
            txtrationcardno.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtrationcardno_LostFocus);
            txtotherservice.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtotherservice_LostFocus);

            // Chained assignment: null flows from the rightmost target to each editor listed.
            txtleaseno.ToolTip = txtplaceoflease.ToolTip = txtagreementno.ToolTip = txtplaceagreement.ToolTip = txtinsurancename.ToolTip = txtpolicyno.ToolTip = 
            txttelprovider.ToolTip = txtbillno.ToolTip = txtgasprovider.ToolTip = txtgasbillno.ToolTip = txtnameofsociety.ToolTip = txtbillmaintno.ToolTip = 
                txtelectrityprovider.ToolTip = txtelecbillno.ToolTip = ctxtPassportNo.ToolTip =  txtplaceofpassport.ToolTip =  
                txtlicenseno.ToolTip= txtplaceoflicenseno.ToolTip= txtregno.ToolTip=txtplaceofreg.ToolTip=txtregauthority.ToolTip= 
                txtvoterid.ToolTip= txtplaceofvoterid.ToolTip= txtrationcardno.ToolTip= txtplaceofrationcard.ToolTip=txtotherservice.ToolTip=
                txtotherbillno.ToolTip=null;

            txtleaseno.Mask = txtplaceoflease.Mask = txtagreementno.Mask = txtplaceagreement.Mask = txtinsurancename.Mask = txtpolicyno.Mask =
            txttelprovider.Mask = txtbillno.Mask = txtgasprovider.Mask = txtgasbillno.Mask = txtnameofsociety.Mask = txtbillmaintno.Mask =
                txtelectrityprovider.Mask = txtelecbillno.Mask = ctxtPassportNo.Mask = txtplaceofpassport.Mask = txtlicenseno.Mask = txtplaceoflicenseno.Mask = 
                txtregno.Mask = txtplaceofreg.Mask = txtregauthority.Mask = txtvoterid.Mask = txtplaceofvoterid.Mask = txtrationcardno.Mask = 
                txtplaceofrationcard.Mask = txtotherservice.Mask = txtotherbillno.Mask = null;

            // Text is cleared here because these editors cannot be reached once their references
            // are nulled below.
            txtleaseno.Text = txtplaceoflease.Text = txtagreementno.Text = txtplaceagreement.Text = txtinsurancename.Text = txtpolicyno.Text =
            txttelprovider.Text = txtbillno.Text = txtgasbillno.Text = txtnameofsociety.Text = txtbillmaintno.Text =
                txtelectrityprovider.Text = txtelecbillno.Text = ctxtPassportNo.Text =  txtplaceofpassport.Text =  txtlicenseno.Text =txtplaceoflicenseno.Text = 
                txtregno.Text = txtplaceofreg.Text = txtregauthority.Text = txtvoterid.Text = txtplaceofvoterid.Text = txtrationcardno.Text = txtplaceofrationcard.Text = 
                txtotherservice.Text = txtotherbillno.Text = null;

            txtleaseno = null; txtplaceoflease = null; txtagreementno = null; txtplaceagreement = null; txtinsurancename = null; txtpolicyno = null;
            txttelprovider = null; txtbillno = null; txtgasprovider = null; txtgasbillno = null; txtnameofsociety = null; txtbillmaintno = null;
            txtelectrityprovider = null;txtelecbillno = null; ctxtPassportNo = null; txtplaceofpassport = null; txtlicenseno = null; 
            txtplaceoflicenseno = null;  txtregno = null; txtplaceofreg = null; txtregauthority = null; txtvoterid = null; txtplaceofvoterid = null; 
            // dtoflease's EditValue is reset before its reference is dropped; the other date
            // editors are only dereferenced.
            txtrationcardno = null; txtplaceofrationcard = null; txtotherservice = null; txtotherbillno = null; dtoflease.EditValue = null; dtoflease = null; dtofagreement = null; dtofpolicy = null; dtoftelbillno = null;
            dtofgasbill = null; dtofbillmaint = null; dtofelectbillno = null; dtofpassportissue = null; dtofpassportexpiry = null; dtoflicenseissue = null;
            dtoflicenseexpiry = null; dtregidate = null; dtofvoteridissue = null; dtofrationcard = null; dtofbillother = null;

            // Layout group references are dropped too, so the control keeps no handle on those
            // parts of its visual tree.
            layGrp23 = null; layGrp22 = null; layGrp21 = null; layGrp20 = null; layGrp19 = null; layGrp18 = null; layGrp17 = null; layGrp16 = null; layGrp15 = null;
            layGrp14 = null; layGrp12 = null; layGrp11 = null; layGrp10 = null; layGrp9 = null; layGrp8 = null; layGrp7 = null; layGrp6 = null; layGrp5 = null;
            // Clearing _contentLoaded lets InitializeComponent load the markup again if it is
            // called.
            layGrp4 = null; layGrp3 = null; layGrp2 = null; layGrp1 = null; _contentLoaded = false;
            // DataContext must be cleared before LayoutRoot is set to null, otherwise that
            // assignment would throw NullReferenceException.
            _CurrActionControl = null; _CurrActionControl1 = null; _CurrCRUDControl = null; LayoutRoot.DataContext = null; LayoutRoot = null;
        }

        #endregion

        #endregion


    }
    #endregion
}
