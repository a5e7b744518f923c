/*
 * Loads the full client list from the master service when the control is built, sizes a pager to
 * that list, and fetches one client's detail view whenever the page changes. Paging indexes into
 * the stored list, so it depends on the list load having succeeded. Each detail request carries a
 * fresh state object, and only the response matching the newest one is shown. IsLoading is set
 * while a request is outstanding.
 */
namespace FenraTo.Master.ClientMaster.DalvezoClientMasterView
{
    using AppControls;
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Controls;
    using Model;
    using FenraTo.Common;
    using DevExpress.Xpf.Editors;
    using Common;
    using FenraTo.MasterProxy;

    public partial class DalvezoClientMaster : BaseControl
    {
        MasterServiceClient proxy;
        /// <summary>
        /// Stays null until the list load succeeds.
        /// </summary>
        List<ModClient> _mClientList = null;
        /// <summary>
        /// Token of the latest detail request, compared by reference.
        /// </summary>
        object _pendingDetailState = null;
        public DalvezoClientMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            setDetails();
        }

        private void setDetails()
        {
            proxy = ServiceFactory.CreateMasterClient();
            proxy.getClientViewCompleted += new EventHandler<getClientViewCompletedEventArgs>(proxy_getClientViewCompleted);
            // Runs asynchronously; the result arrives in proxy_getClientViewCompleted.
            proxy.getClientViewAsync(null);
            IsLoading = true;
        }

        void proxy_getClientViewCompleted(object sender, getClientViewCompletedEventArgs e)
        {
            // The list is loaded once, so the handler detaches on its first call.
            proxy.getClientViewCompleted -= new EventHandler<getClientViewCompletedEventArgs>(proxy_getClientViewCompleted);
            IsLoading = false;
            List<ModClient> lResult = new List<ModClient>();
            // Only on success are the list stored and the pager sized; otherwise the list stays
            // null.
            if (DeCompressor.Execute<List<ModClient>>(e.Result, e.Error, out lResult))
            {
                _mClientList = lResult;
                myPagerCtrl.InitializePager(lResult.Count);
            }
        }

        public string GetTitle()
        {
            return "Client Master";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        public void Dispose()
        {
        }

        private void MyPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            IsLoading = true;
            // Pages are counted from one, so page 1 maps to list index 0 and page 3 to index 2.
            ModClient modClient = _mClientList[Convert.ToInt16(e.NewValue) - 1];

            object requestState = new object();
            _pendingDetailState = requestState;
            // Removing before adding keeps one subscription, so a response never runs the handler
            // twice.
            proxy.getClientDetailViewCompleted -= new EventHandler<getClientDetailViewCompletedEventArgs>(proxy_getClientDetailViewCompleted);
            proxy.getClientDetailViewCompleted += new EventHandler<getClientDetailViewCompletedEventArgs>(proxy_getClientDetailViewCompleted);
            proxy.getClientDetailViewAsync(modClient, requestState);
        }

        void proxy_getClientDetailViewCompleted(object sender, getClientDetailViewCompletedEventArgs e)
        {
            // A response to an older page is dropped, so a slow earlier reply cannot overwrite the
            // newer client shown.
            if (e.UserState != _pendingDetailState)
                return;
            proxy.getClientDetailViewCompleted -= new EventHandler<getClientDetailViewCompletedEventArgs>(proxy_getClientDetailViewCompleted);
            IsLoading = false;
            ModDalvezoCMView theResult = new ModDalvezoCMView();
            if (DeCompressor.Execute<ModDalvezoCMView>(e.Result, e.Error, out theResult))
            {
                layoutContainer.DataContext = null;
                layoutContainer.DataContext = theResult;
            }
        }
        
    }
}
