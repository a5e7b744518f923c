/*
 * Hierarchy master screen. The constructor binds a new ModHirerchyMaster as the layout's data
 * context and marks it read-only. It then requests lookup data asynchronously from the addon
 * service. The reply carries four containers, read in order as countries, states, cities and
 * firms, and each fills one combo. A key handler lets Space toggle combo popups. No control is
 * offered for default focus, and Dispose releases nothing.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo.AddonProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;

namespace FenraTo.PersonalAddonII
{
    public partial class SubHierarchyMast : BaseControl, IBaseControl
    {
        AddonServiceClient mClient = null;
        List<modNationality> State = null;
        List<ModHirerchyMaster> lstHierarchy = null;
        /// <summary>
        /// The getter casts the layout's DataContext, so any other type set there throws
        /// InvalidCastException; a null context is returned as null.
        /// </summary>
        public ModHirerchyMaster SubHierarchyContext
        {
            get { return (ModHirerchyMaster)lyNational.DataContext; }
            set { lyNational.DataContext = value; }
        }
        
        public SubHierarchyMast()
        {
            InitializeComponent();
            SubHierarchyContext = new ModHirerchyMaster();
            FillControls();
            // Every field starts read-only; EnableDisable(false) is the only shown way to make it
            // editable.
            EnableDisable(true);
        }

        public void EnableDisable(bool flag)
        {
            // With no context bound, the call does nothing.
            if (SubHierarchyContext != null)
                SubHierarchyContext.IsReadOnly = flag;
        }

        private void FillControls()
        {
            // Reset at the start of the completion handler, before any unpacking, so failures
            // below do not leave it set.
            IsLoading = true;
            mClient = ServiceFactory.CreateAddonServiceClient();
            mClient.GetHirerchyDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetHirerchyDetailsCompletedEventArgs>(mClient_GetHirerchyDetailsCompleted);
            // The completion handler stays subscribed; the client is created once per control.
            mClient.GetHirerchyDetailsAsync();
        }

        private void mClient_GetHirerchyDetailsCompleted(object sender, FenraTo.AddonProxy.GetHirerchyDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> mContainer = null;
            try {
                // Both the error check and the unpacking must return true; the reply must then
                // hold at least four containers, since indexes 0 to 3 are read.
                if (DeCompressor.ErrorHandle(e.Error))
                    if(DeCompressor.Execute(e.Result, out mContainer, false))
                    {
                        ccboCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[0].ListItem);
                        ccboCountry.ValueMember = "Ccountry";
                        ccboCountry.DisplayMember = "Ccountry";
                        // Country defaults to the text INDIA. State and city get no default.
                        ccboCountry.Text = "INDIA";

                        ccboState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[1].ListItem);
                        ccboState.ValueMember = "Cstate";
                        ccboState.DisplayMember = "Cstate";

                        ccboCity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(mContainer[2].ListItem);
                        ccboCity.ValueMember = "Ccity";
                        ccboCity.DisplayMember = "Ccity";

                        ccboFirmNumber.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[3].ListItem);
                        // The first firm is selected without matching the current company.
                        ccboFirmNumber.SelectedIndex = 0;
                    }
            }
            catch (Exception ex) {
                // Errors go to the error log only; the combos stay as they were.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #region Keyboard Events
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control mControl = (Control)sender;
            // Only Space is acted on, and the event is not marked handled, so the key still
            // reaches the control.
            if (e.Key == Key.Space)
            {
                if (mControl is ComboBoxEdit)
                {
                    ComboBoxEdit cbo = (ComboBoxEdit)mControl;
                    if (cbo.IsPopupOpen)
                        cbo.ClosePopup();
                    else
                        cbo.ShowPopup();
                }
                if (mControl is LookUpEditBase)
                {
                    LookUpEditBase ld = (LookUpEditBase)mControl;
                    if (ld.IsPopupOpen)
                        ld.ShowPopup();
                    else
                        ld.ClosePopup();
                }
            }
        }
        #endregion

        private void txtNationalheadcode_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        private void ccboOptionalcode_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        private void txtNationalheadName_LostFocus(object sender, RoutedEventArgs e)
        {
        }

        public string GetTitle()
        {
            return "Hierarchy Master";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
            
        }
    }
}
