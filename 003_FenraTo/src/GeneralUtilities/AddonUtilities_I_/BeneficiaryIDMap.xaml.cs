/*
 * Screen that maps an exchange, an optional branch code and a DP to a DP code, and saves that
 * mapping through the master service. The constructor locks the inputs and makes one
 * getExchangesBranch call. That call returns three lists, exchanges, branch codes and DP details,
 * which fill the combo boxes and unlock the form. A role check on BENIDMAPPING decides whether
 * Save is enabled. The branch checkbox sets Entirebranch to "Blank" or "Filled", and SaveClick
 * sends a single space as the branch when it reads "Blank". Dispose aborts both clients, unhooks
 * handlers and nulls the controls.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
namespace FenraTo.GeneralUtilities.AddonUtilities_I_
{
    public partial class BeneficiaryIDMap : BaseControl, IBaseControl
    {
        private App app = ((App)(Application.Current));
        private AddonServiceClient _AddonProxy = null;
        private MasterServiceClient mclient = null;
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Holds "Blank" or "Filled" from the branch checkbox. It starts empty and is set to
        /// "Blank" when the checkbox loads.
        /// </summary>
        private string Entirebranch =string.Empty;
        

        public BeneficiaryIDMap()
        {
            InitializeComponent();
            _CurrActionControl = crud;
            // The branch combo starts disabled and read-only, which is the same state
            // nchkBranchCode_Loaded sets.
            ShortCutBind(); ccboBranchCode.IsEnabled = false; ccboBranchCode.IsReadOnly = true;
            

            crud.SaveFunc = () => { SaveClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // The exchange and DP inputs stay locked until the lookup lists arrive;
            // mclient_getExchangesBranchCompleted unlocks them.
            this.EnableDisable(false);
            this.ReadOnly(true);

            // The loading flag is cleared when the lookup reply arrives.
            IsLoading = true;
            mclient = ServiceFactory.CreateMasterClient();
            mclient.getExchangesBranchCompleted += new EventHandler<getExchangesBranchCompletedEventArgs>(mclient_getExchangesBranchCompleted);
            mclient.getExchangesBranchAsync();
            CheckRole();
           
        }

        #region Save Click
        public void SaveClick()
        {
                this.IsLoading = true;
                // A new master client is created for each save, so the completion handler is
                // attached once to that client.
                mclient = ServiceFactory.CreateMasterClient();   
                mclient.SetBeneFiciaryIDMapCompleted +=new EventHandler<SetBeneFiciaryIDMapCompletedEventArgs>(mclient_SetBeneFiciaryIDMapCompleted);
                // With the branch checkbox ticked ("Blank"), a single space is sent instead of the
                // combo text. For example, exchange E with a DP chosen and the box ticked sends
                // (E, " ", DP text, DP code).
                if(Entirebranch=="Blank")
                    mclient.SetBeneFiciaryIDMapAsync(ccboExchange.Text," ",leDpDetails.Text,ctxtDPCode.Text);
                else
                    mclient.SetBeneFiciaryIDMapAsync(ccboExchange.Text,ccboBranchCode.Text,leDpDetails.Text,ctxtDPCode.Text);
         }
    
    /// <summary>
    /// A null Result counts as success here. Any non-null Result is shown as the message, and
    /// the form keeps its values.
    /// </summary>
    void mclient_SetBeneFiciaryIDMapCompleted(object sender, SetBeneFiciaryIDMapCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (e.Result == null)
                {                    
                    MessageHelper.Show("Record Saved Successfully");
                    // After a save, all three combos are set back to index 0 by one chained
                    // assignment, and the DP code is cleared.
                    ccboExchange.SelectedIndex = leDpDetails.SelectedIndex=ccboBranchCode.SelectedIndex=0;
                    ctxtDPCode.Text = String.Empty;
                    ReadOnly(false);
                    EnableDisable(true);
                    // Focus is queued on the dispatcher so it runs after the current UI work, and
                    // the cursor lands on the exchange box ready for the next entry.
                    Dispatcher.BeginInvoke(() => ccboExchange.Focus());
                }
                else
                {
                    MessageHelper.Show(e.Result);
                }
            }
        }
        #endregion
        
   

  


        #region IBaseControl Members

        void CheckRole()
        {
            if (_AddonProxy == null)
            {
                // The client is created once and pointed at the application's current URL, so a
                // later role request reuses that endpoint.
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                System.ServiceModel.EndpointAddress address = new  System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = address;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("BENIDMAPPING", "", "");
        }

        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            // Unhooking first means a later role request on this client is handled only once.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);

            else if (e.Result != null && e.Result.Count > 0)
                crud.EnableButton(ButtonType.Save, System.Convert.ToBoolean(e.Result[0]));
        }
        #endregion


        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region ShortCutBind
        private void ShortCutBind()
        {
            List<tbllds> listsht = new List<tbllds>();
            listsht.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "BENIDMAPPING" });
            ShortcutKeyInfo.FillGrid(listsht, true);
        }
        #endregion

       
       

        #region EnableDisable
        public void EnableDisable(bool status)
        {
            // The branch combo is not touched here, because the branch checkbox controls its
            // state.
            leDpDetails.IsEnabled =ccboExchange.IsEnabled= status;
           
        }
        #endregion

        #region Readonly
        public void ReadOnly(bool Status)
        {
            leDpDetails.IsReadOnly =ccboExchange.IsReadOnly = Status;
        }
        #endregion

        /// <summary>
        /// The reply must hold at least three containers, in the order exchanges, branch codes, DP
        /// details. A shorter list throws on the index access.
        /// </summary>
        public void mclient_getExchangesBranchCompleted(object sender, getExchangesBranchCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.getExchangesBranchCompleted += new EventHandler<getExchangesBranchCompletedEventArgs>(mclient_getExchangesBranchCompleted);
            List<Model.ListContainer> lstContainer = new List<Model.ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty))
            {
                if (DeCompressor.Execute(e.Result, out lstContainer, true, string.Empty, string.Empty))
                {

                    // Exchanges use CODE for both the shown text and the value, and the first one
                    // is selected.
                    List<Model.ExchangeMaster> lstExchange = DeCompressor.Execute<List<Model.ExchangeMaster>>(lstContainer[0].ListItem, string.Empty);
                    if (lstExchange.Count > 0)
                    {
                        ccboExchange.ItemsSource = lstExchange;
                        ccboExchange.DisplayMember = "CODE";
                        ccboExchange.ValueMember = "CODE";
                        ccboExchange.SelectedIndex = 0;
                    }
                    else
                    {
                        MessageHelper.Show("Exchanges not found.");
                    }
                    List<Model.SCBeneficiaryIDMap> lstBranchCode = DeCompressor.Execute<List<Model.SCBeneficiaryIDMap>>(lstContainer[1].ListItem, string.Empty);
                    if (lstBranchCode.Count > 0)
                    {
                        // Branch codes use BranchCode for both text and value. This combo stays
                        // locked until the checkbox is unticked.
                        ccboBranchCode.ItemsSource = lstBranchCode;
                        ccboBranchCode.DisplayMember = "BranchCode";
                        ccboBranchCode.ValueMember = "BranchCode";
                        ccboBranchCode.SelectedIndex = 0;
                    }
                    else
                    {
                        MessageHelper.Show("Branch Code not found");
                    }

                    List<Model.SCBeneficiaryIDMap> lstDp = DeCompressor.Execute<List<Model.SCBeneficiaryIDMap>>(lstContainer[2].ListItem, string.Empty);
                    if (lstDp.Count > 0)
                    {
                        // DP entries display DPID, while the value member is DPCode.
                        leDpDetails.ItemsSource = lstDp;
                        leDpDetails.DisplayMember = "DPID";
                        leDpDetails.ValueMember = "DPCode";
                        leDpDetails.SelectedIndex = 0;
                    }
                    else
                    {
                        MessageHelper.Show("Branch Code not found");
                    }
                }
            }
            // This runs even when ErrorHandle or Execute fails, so the form is unlocked with
            // whatever lists did load.
            this.ReadOnly(false);
            this.EnableDisable(true);
            Dispatcher.BeginInvoke(() => ccboExchange.Focus());
        }

        /// <summary>
        /// Keeps ctxtDPCode in step with the DP selection. It is cleared if SelectedItem is not an
        /// SCBeneficiaryIDMap, for example after the source is cleared.
        /// </summary>
        private void leDpDetails_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            Model.SCBeneficiaryIDMap lcdp = leDpDetails.SelectedItem as Model.SCBeneficiaryIDMap;
            ctxtDPCode.Text = lcdp != null ? lcdp.DPCode : String.Empty;
               
        }
                #region IBaseControl Members

        public string GetTitle()
        {
            return "Beneficiary ID Mapping";
            
        }

        public Control DefaultFocusableControl
        {
            get { return ccboExchange; }
        }

        #endregion

        #region IBaseControl Members

        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.getExchangesBranchCompleted -= new EventHandler<getExchangesBranchCompletedEventArgs>(mclient_getExchangesBranchCompleted);
                mclient.SetBeneFiciaryIDMapCompleted -= new EventHandler<SetBeneFiciaryIDMapCompletedEventArgs>(mclient_SetBeneFiciaryIDMapCompleted);
                mclient = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            // ItemsSource is cleared before each control reference is dropped, so the bound lists
            // are released.
            ccboBranchCode.ItemsSource = null;
            ccboBranchCode = null;
            ccboExchange.ItemsSource = null;
            ccboExchange = null;
            crud = null;
            ctxtDPCode = null;
            CurrCRUDState = null;
            Entirebranch = null;
            lblExchange = null;
            // ctxtDPCode is already null at this point. The handler is removed before ItemsSource
            // is cleared, because clearing could change the selection and run the handler.
            leDpDetails.SelectedIndexChanged -= leDpDetails_SelectedIndexChanged;
            leDpDetails.ItemsSource = null;
            leDpDetails = null;
            lytgExchange = null;
            this.DataContext = null;
            this.Content = null;
           
        }
        #endregion

        /// <summary>
        /// On first load the branch is treated as blank and the combo is locked. The handler
        /// removes itself, so a later reload keeps the user's choice.
        /// </summary>
        private void nchkBranchCode_Loaded(object sender, RoutedEventArgs e)
        {
            Entirebranch = "Blank";
            ccboBranchCode.IsEnabled = false;
            ccboBranchCode.IsReadOnly = true;
            ((CheckEdit)sender).Loaded -= nchkBranchCode_Loaded;
        }

        private void nchkBranchCode_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Checked sets "Blank" and makes the combo disabled and read-only. Unchecked sets
            // "Filled" and makes the combo editable, so SaveClick sends its text.
            CheckEdit chkb = (CheckEdit)sender;
            if (chkb.IsChecked.GetValueOrDefault())
                Entirebranch = "Blank";
            else
                Entirebranch = "Filled";
            ccboBranchCode.IsEnabled = !chkb.IsChecked.Value;
            ccboBranchCode.IsReadOnly = chkb.IsChecked.Value;
        }
    }
}
