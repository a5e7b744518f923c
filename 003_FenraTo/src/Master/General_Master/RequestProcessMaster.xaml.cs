/*
 * A data-entry screen for one process-master record of eight numeric percentage and margin values,
 * which it loads and saves through the master service. The constructor runs in a fixed order.
 * FillData creates mClient before CheckRole and InsertUpdateData use it, sets zero defaults and
 * asks for the stored data. Each service call subscribes a completion handler just before the
 * async call, and most handlers unsubscribe themselves. The useraction field is shared between
 * load, save and the request, so a loaded or saved record turns later saves into updates. Dispose
 * aborts the client and clears the fields.
 */
using AppControls;
using FenraTo.MasterProxy;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using TalteTra;
using Model;

namespace FenraTo.Master.General_Master
{
    public partial class RequestProcessMaster : BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Created in FillData. It is null until then, and again after Dispose.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// "I" is sent to the service until a stored record has been loaded or saved, and "U" after that.
        /// The server gets one of these two with every save.
        /// </summary>
        String useraction = "I";
        string Roles = string.Empty;
        /// <summary>
        /// Holds the last object built by Assign, which is the payload of the most recent save.
        /// </summary>
        ProcessMasterSC lstproc = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Records returned by Getdata. Only the first one is ever bound to the layout.
        /// </summary>
        List<ProcessMasterSC> _lstobj = null;
        public RequestProcessMaster()
        {
            InitializeComponent();
            // Wires the CRUD bar's save and info buttons to this control's methods.
            CrudNavigation();
            FillData();
            _CurrActionControl = CRUD;
            ShortCutBind();
            CheckRole();
        }

        public void CrudNavigation()
        {
            CRUD.SaveFunc = InsertUpdateData;
            CRUD.InfoFunc = InfoClick;
        }

        public void FillData()
        {
            // These zeros stay in the editors when no stored record comes back, so a first save
            // sends 0 for every field left untouched.
            ntxtaddinterest.Text = "0";
            ntxtadddeb.Text = "0";
            ntxtaddspan.Text = "0";
            ntxtaddstock.Text = "0";
            ntxtminleg.Text = "0";
            ntxtnetmar.Text = "0";
            ntxtossale.Text = "0";
            ntxtnetmarbhcut.Text = "0";
            // Must run before CheckRole in the constructor, because CheckRole subscribes on
            // mClient.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetdataCompleted += new EventHandler<GetdataCompletedEventArgs>(mClient_GetdataCompleted);
            mClient.GetdataAsync();
        }

        /// <summary>
        /// Returns true as soon as the request is queued. The server's reply and message arrive
        /// later in mClient_InsertRequestprocMasCompleted.
        /// </summary>
        public bool InsertUpdateData()
        {
            // Subscribed on every save and removed in the completion handler, so each reply is
            // handled once.
            mClient.InsertRequestprocMasCompleted += new EventHandler<InsertRequestprocMasCompletedEventArgs>(mClient_InsertRequestprocMasCompleted);
            mClient.InsertRequestprocMasAsync(Assign(), CurrentCompany.Firmnumber, useraction);
            return true;
        }
        ProcessMasterSC Assign()
        {
            // Values come from the editors' text, not from the bound DataContext object, so
            // whatever the editors show is what is saved.
            lstproc = new ProcessMasterSC()
            {
                lnminleg = bllBase.Double(ntxtminleg.Text),
                lnadddebitper = bllBase.Double(ntxtadddeb.Text),
                lnaddinterper = bllBase.Double(ntxtaddinterest.Text),
                lnaddspanper = bllBase.Double(ntxtaddspan.Text),
                lnaddstockper = bllBase.Double(ntxtaddstock.Text),
                lnnetmarbhaircut = bllBase.Double(ntxtnetmarbhcut.Text),
                lnnetmargin = bllBase.Double(ntxtnetmar.Text),
                lnossaleper = bllBase.Double(ntxtossale.Text),


            };

            return lstproc;
        }

        private bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        void ShortCutBind()
        {

            Roles = string.Empty;
            lstShortcutInfo = new List<tbllds>();
            // A single entry documents the Alt + S save shortcut, which the info button displays.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "STOCKPROCESSMASTADD" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);


        }

        private void CheckRole()
        {
            mClient.RoleCheckforReqprocmastCompleted += new EventHandler<RoleCheckforReqprocmastCompletedEventArgs>(mClient_RoleCheckforReqprocmastCompleted);
            mClient.RoleCheckforReqprocmastAsync();
        }
        #region Event
        public void mClient_GetdataCompleted(object sender, GetdataCompletedEventArgs e)
        {
            try
            {   _lstobj = new List<ProcessMasterSC>();
                // Unsubscribes first, so this handler runs only for the one load request.
                mClient.GetdataCompleted -= new EventHandler<GetdataCompletedEventArgs>(mClient_GetdataCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // The result is only read when Execute reports success. Otherwise the editors
                    // keep their defaults and useraction stays "I".
                    if (DeCompressor.Execute<List<Model.ProcessMasterSC>>(e.Result, out _lstobj))
                    {
                        if (_lstobj!=null && _lstobj.Count > 0)
                        {
                            // With two records returned, say, only index 0 is shown, and later
                            // saves update it through "U".
                            mainlayout.DataContext = _lstobj[0];
                            useraction = "U";
                        }
                    }
                    
                }
            }
            catch (Exception ex)
            {
                // Shows the full exception text, including the stack trace, unlike the save
                // handler.
                AppControls.MessageHelper.Show(ex.ToString());
            }
        }
        public void mClient_InsertRequestprocMasCompleted(object sender, InsertRequestprocMasCompletedEventArgs e)
        {
            try
            { mClient.InsertRequestprocMasCompleted -= new EventHandler<InsertRequestprocMasCompletedEventArgs>(mClient_InsertRequestprocMasCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (e.Result != null)
                        AppControls.MessageHelper.Show(e.Result.ToString());
                    // After a successful save, later saves send "U" even if nothing was loaded at
                    // startup.
                    useraction = "U";
                    CRUD.IsEnabled = true;
                }
               

            }
            catch (Exception ex)
            {
                // Only the exception message is shown here.
                AppControls.MessageHelper.Show(ex.Message.ToString());
            }
        }
        public void mClient_RoleCheckforReqprocmastCompleted(object sender, RoleCheckforReqprocmastCompletedEventArgs e)
        {
            // The save button is enabled only when the first role entry's text is exactly "true".
            // Any other value, such as "True" or "1", disables it.
            if (e.RoleButton[0].ToString() == "true")
            {
                CRUD.EnableButton(ButtonType.AddnTypeSave, true);
            }
            else
            {
                CRUD.EnableButton(ButtonType.AddnTypeSave, false);
            }
        }
        #endregion

        /// <summary>
        /// The editor's Name decides which limit message applies, so the same handler can serve
        /// several editors. A value of exactly 100 passes. A larger one only shows a message, and
        /// this code neither changes the value nor cancels validation.
        /// </summary>
        private void ntxtadddeb_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            DevExpress.Xpf.Editors.TextEdit txt = (DevExpress.Xpf.Editors.TextEdit)sender;
            // Validation raised from any other source, such as while typing, skips all checks, so
            // the limit is enforced only when focus leaves the editor.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (txt.Name == "ntxtadddeb")
                {
                    if (bllBase.Double(ntxtadddeb.Text) > 100)
                        AppControls.MessageHelper.Show("Additional Debit Percentage Should not be greater than 100", "Percentage Validation", ntxtadddeb);

                }
                else if (txt.Name == "ntxtossale")
                {
                    if (bllBase.Double(ntxtossale.Text) > 100)
                        AppControls.MessageHelper.Show("O/S Sale Percentage Should not be greater than 100", "Percentage Validation", ntxtossale);
                }
                else if (txt.Name == "ntxtaddspan")
                {
                    if (bllBase.Double(ntxtaddspan.Text) > 100)
                        AppControls.MessageHelper.Show("Additional Span Percentage Should not be greater than 100", "Percentage Validation", ntxtaddspan);
                }
                else if (txt.Name == "ntxtaddstock")
                {
                    if (bllBase.Double(ntxtaddstock.Text) > 100)
                        AppControls.MessageHelper.Show("Additional Stock Percentage Should not be greater than 100", "Percentage Validation", ntxtaddstock);
                }
                else if (txt.Name == "ntxtaddinterest")
                {
                    if (bllBase.Double(ntxtaddinterest.Text) > 100)
                        AppControls.MessageHelper.Show("Additional Interest Percentage Should not be greater than 100", "Percentage Validation", ntxtaddinterest);

                }
            }

        }

        #region Close

        public string GetTitle()
        {
            return "Request Process Master";
        }

        /// <summary>
        /// The minimum-leg editor is the control offered for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return ntxtminleg; }
        }

        public void Dispose()
        {
            if (mClient != null)
            {
                // Abort drops the channel at once, even with a load, save or role call still
                // pending. The handlers are detached next, so later completions are not routed to
                // this control.
                mClient.Abort();
                mClient.GetdataCompleted -= mClient_GetdataCompleted;
                mClient.InsertRequestprocMasCompleted -= mClient_InsertRequestprocMasCompleted;
                mClient.RoleCheckforReqprocmastCompleted -= mClient_RoleCheckforReqprocmastCompleted;
                mClient = null;
            }
            // Only this editor's Validate subscription is removed here.
            ntxtadddeb.Validate -= ntxtadddeb_LostFocus;

            lstproc = null;
            lstShortcutInfo = null;
            _lstobj = null;
            Roles = null;
            useraction = null;
            _CurrCRUDControl = null;
            ntxtadddeb = null;
            ntxtaddinterest = null;
            ntxtaddspan = null;
            ntxtaddstock = null;
            ntxtminleg = null;
            ntxtnetmar = null;
            ntxtnetmarbhcut = null;
            ntxtossale = null;
            // Clearing the DataContext releases the bound record from the layout.
            this.DataContext = null;
        }
        #endregion
    }
}
