/*
 * Shows a client's notes on the dashboard by fetching them from the data service and binding the
 * reply as the control's DataContext. GetNotes needs ClientCode set first; it clears the view,
 * sets IsLoading and starts an asynchronous request. The completion handler then unpacks the reply
 * and swaps in the new data context. The proxy field is shared by GetNotes, the handler and
 * Dispose, and the handler is attached for each request and detached when that request completes
 * or is aborted. After Dispose the proxy, bindings and layout are gone, so the control cannot be
 * reused.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using AppControls;
using Model;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class DashBoardNotes : BaseControl, IBaseControl
    {
        #region Constants And Variabls
        
        /// <summary>
        /// Static, so one callback is shared by every instance; when set, it gets Loading when a
        /// fetch starts and Loaded when one completes.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        private QueryDataProxy.QuanevoDataServiceClient _QuanevoProxy = null;

        private string _ClientCode;
        private string _ClientName;

        private modDashBoardImages _NOtesDataContext = new modDashBoardImages();

        #endregion

        #region Properites

        public string ClientCode
        {
            get
            {
                return _ClientCode;
            }
            set
            {
                _ClientCode = value;
            }
        }

        public string ClientName
        {
            get
            {
                return _ClientName;
            }
            set
            {
                _ClientName = value;
            }
        }

        public modDashBoardImages NotesDataContext
        {
            get
            {
                return _NOtesDataContext;
            }
            set
            {
                // Setting this property also rebinds the control, so a null value clears
                // DataContext as well.
                this.DataContext = _NOtesDataContext = value;
            }
        }

        #endregion

        #region Constructor

        public DashBoardNotes()
        {
            InitializeComponent();
        }

        #endregion

        #region Methods and Events

        #region Methods


        public void GetNotes()
        {
            // With an empty or whitespace code nothing happens, and the tab indicator is left
            // unchanged.
            if (!String.IsNullOrWhiteSpace(ClientCode))
            {
                // A proxy with a request still pending is detached and aborted, so only the newest
                // reply reaches the handler. Otherwise the proxy is reused until Dispose.
                if (_QuanevoProxy != null && IsLoading)
                {
                    _QuanevoProxy.GetClientNotesCompleted -= new EventHandler<QueryDataProxy.GetClientNotesCompletedEventArgs>(_QuanevoProxy_GetClientNotesCompleted);
                    _QuanevoProxy.Abort();
                    _QuanevoProxy = null;
                }

                if (_QuanevoProxy == null)
                    _QuanevoProxy = ServiceFactory.CreateQuanevoDataClient();

                IsLoading = true;

                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.Images, PageStatus.Loading);

                // The empty context hides the previous client's notes while the new ones load.
                NotesDataContext = new modDashBoardImages();
                // Subscribed on every call, which is why the handler unsubscribes itself;
                // otherwise a reused proxy would run the handler once per earlier request.
                _QuanevoProxy.GetClientNotesCompleted += new EventHandler<QueryDataProxy.GetClientNotesCompletedEventArgs>(_QuanevoProxy_GetClientNotesCompleted);
                _QuanevoProxy.GetClientNotesAsync(ClientCode, "");
            }
        }

        #endregion

        #region Events

        void _QuanevoProxy_GetClientNotesCompleted(object sender, QueryDataProxy.GetClientNotesCompletedEventArgs e)
        {
            // Clearing IsLoading first means a later GetNotes reuses this proxy instead of
            // aborting it.
            this.IsLoading = false;
            _QuanevoProxy.GetClientNotesCompleted -= new EventHandler<QueryDataProxy.GetClientNotesCompletedEventArgs>(_QuanevoProxy_GetClientNotesCompleted);

            if (UpdateTabIndicator != null)
                UpdateTabIndicator(DashBoardForms.Images, PageStatus.Loaded);
            
            modDashBoardImages objNotesHelp = new modDashBoardImages();
            // The check short-circuits, so Execute runs only when ErrorHandle returns true. If
            // either returns false, or the result is null, the empty context from GetNotes stays
            // while the tab still shows Loaded.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                DeCompressor.Execute(e.Result, out objNotesHelp, false, "", ""))
            {
                if (objNotesHelp != null)
                {
                    // Both the current and the replacement context get the client name and code,
                    // so the bound view carries them once the swap happens.
                    objNotesHelp.cFileUrl = NotesDataContext.cFileUrl = ClientName;
                    objNotesHelp.cClientCode = NotesDataContext.cClientCode = ClientCode;

                    NotesDataContext = objNotesHelp;
                }
            }
        }

        #endregion

        #region IBaseControl Memebers

        public string GetTitle()
        {
            return "Dash Board Notes";
        }

        #endregion

        #region IDisposable Members

        public Control DefaultFocusableControl
        {
            get { return txtLd; }
        }
        public void Dispose()
        {
            if (_QuanevoProxy != null)
            {
                // Unhooking before Abort keeps the aborted call's completion from reaching the
                // handler.
                _QuanevoProxy.GetClientNotesCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetClientNotesCompletedEventArgs>(_QuanevoProxy_GetClientNotesCompleted);
                _QuanevoProxy.Abort();
                _QuanevoProxy = null;
            }

            _NOtesDataContext = null;
            NotesDataContext = null;

            // Bindings are cleared before the Text assignments, so those assignments change only
            // the editors.
            BindingOperations.ClearBinding(txtLd, TextEdit.EditValueProperty);
            BindingOperations.ClearBinding(txtCCM, TextEdit.EditValueProperty);

            lytGrpMain.Children.Clear();
            lytGrpLD.Children.Clear();
            lytGrpCCM.Children.Clear();

            lytGrpMain = null;
            lytGrpLD = null;
            lytGrpCCM = null;

            txtLd.Text = null;
            txtCCM.Text = null;

            txtLd = null;
            txtCCM = null;

            LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

        #endregion
    }

    #endregion
}
