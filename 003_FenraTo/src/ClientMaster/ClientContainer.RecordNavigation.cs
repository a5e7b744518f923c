/*
 * Handles the client container's record-navigation and PAN-detail buttons by writing into static
 * shared state and into the _objUsers and _objFolderManagement objects. The first and last buttons
 * set the shared record index _RecordNo.RecNo, start _timer1 with _FlagChecking_TickEvent and post
 * a navigation message. The previous and next buttons post a message and call the matching
 * _objUsers method. The PAN button shows a modal dialog whose Closed handler copies
 * Clientcode.PanDetail into _SampleData, then adds a tab and, when _Resultm is nonzero, a
 * document.
 */
using System;
using System.Windows.Controls;
using AppControls;
using Model;
using System.Windows;

namespace FenraTo.ClientMaster
{
    public partial class ClientContainer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Obtained once when each container is constructed, and used by ty_Click to reach the
        /// desktop's document list.
        /// </summary>
        DesktopNavigation _desktopNavigationRef = DesktopNavigation.GetInstance();

        /// <summary>
        /// Remark :  this method for reacord increase Decrase
        /// </summary>
        void btLast_Click(object sender, RoutedEventArgs e)
        {
            // The index is zero-based, so a MaxCount of 10 gives record 9, and a MaxCount of 0
            // gives -1.
            _RecordNo.RecNo = Clientcode.MaxCount - 1;
            // 90E6 milliseconds is 90,000 seconds, which is exactly 25 hours.
            _timer1.Interval = TimeSpan.FromMilliseconds(90E6);
            _timer1.Start();
            _timer1.Tick += new EventHandler(_FlagChecking_TickEvent);
            _objUsers._Message = "RecordsNavigateLast^";
        }

        /// <summary>
        /// Remark :  this method for reacord increase Decrase
        /// </summary>
        void btFirst_Click(object sender, RoutedEventArgs e)
        {
            _RecordNo.RecNo = 0;
            _timer1.Interval = TimeSpan.FromMilliseconds(90E6);
            _timer1.Start();
            _timer1.Tick += new EventHandler(_FlagChecking_TickEvent);
            _objUsers._Message = "RecordsNavigateFirst^";
        }

        void btPrevious_Click(object sender, RoutedEventArgs e)
        {
            _objUsers._Message = "RecordsNavigatePrev^";
            _objUsers.RecordsPrevious();
        }

        void btNext_Click(object sender, RoutedEventArgs e)
        {
            _objUsers._Message = "RecordsNavigateNext^";
            _objUsers.RecordsNext();
        }
        public void OnNavigate(bool forward)
        {
            if (forward) _objFolderManagement.NextNavigate("FrmUserManagement");
            else _objFolderManagement.PreviousNavigate("FrmUserManagement");
        }

        /// <summary>
        /// Remark :  this method used for Swapath pdf
        /// </summary>
        void sw_Click(object sender, RoutedEventArgs e)
        {
            Clientcode.ClientID = _SampleData.Source;
        }

        void ty_Click(object sender, RoutedEventArgs e)
        {
            FrmPanDetail frmPanDetail = new FrmPanDetail();
            frmPanDetail.ShowInTaskbar = false;
            // Subscribed before ShowDialog, which blocks until the dialog closes, so the PAN
            // detail reaches _SampleData before the tab and document below are added.
            frmPanDetail.Closed += new EventHandler(OnDialogClosed);
            frmPanDetail.ShowDialog();
            AddTabc("PAN", "PAN");

            _objFolderManagement.FoldersBars(this._Folders, this._Resultm, "300");
            // A zero _Resultm stops here, so no document is added.
            if (this._Resultm == 0) return;
            _desktopNavigationRef.Document.Documents.Add("PanDetail", "", _Desktop.String(202, this._Document.Singular), _Documentmerge[0], "V300", this._Folders, this.page_loaded);
        }

        void OnDialogClosed(object sender, EventArgs e)
        {
            // The PAN detail is converted to its text form for the source.
            object panDetail = Clientcode.PanDetail;
            _SampleData.PanDetail = Clientcode.PanDetail;
            _SampleData.Source = Convert.ToString(panDetail);
        }
    }
}
