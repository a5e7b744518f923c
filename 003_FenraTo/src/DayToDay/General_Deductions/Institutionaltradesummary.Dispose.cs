/*
 * Tears down the trade summary control in one pass through Dispose. It first raises the closing
 * flag and, unless the child form is the institutional trade transfer screen, runs the zoom
 * window's _Closing handler. It then aborts the two service proxies, disposes the uploader and
 * detaches their completion handlers. Next it unhooks the editor and grid event handlers, empties
 * the cached lists and nulls the string settings. It then strips data sources, masks, tooltips,
 * labels, columns and tab content from each control before dropping its reference, so each control
 * is still referenced when its handlers and bindings are removed.
 */
#region Class Declarations

using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.Native;
using FenraTo.DayToDayProxy;
using FenraTo.QueryData;
using FenraTo.QueryDataProxy;
using System.IO.IsolatedStorage;
using TalteTra;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.XtraReports.Services;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraRichEdit;
using AppControls;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Xpf.Ribbon;
#endregion
namespace FenraTo.DayToDay.General_Deductions
{
    /// <summary>
    /// Interaction logic for Institutionaltradesummary.xaml
    /// </summary>
    public partial class Institutionaltradesummary : BaseControl
    {
	#region Procedure & linking form declaration

        #region Disposing code
        /// <summary>
        /// Disposes this instance.
        /// </summary>
        public void Dispose()
        {
            // Set before the zoom window's _Closing handler is called below, so that handler
            // already sees the main form as closing.
            tbCloseMainform = true;
            // tcChildform is read here, ahead of the step further down that sets it and the other
            // string settings to null; moving that step above this check would always skip the
            // zoom close.
            if (!string.IsNullOrWhiteSpace(tcChildform))
            {
                // For the child form named "Institutional Trade Transfer" the _Closing handler is
                // not run; the zoom window is still emptied and released further down.
                if (tcChildform != "Institutional Trade Transfer")
                {
                    if (dxZoom != null)
                    {
                        // Calls the closing handler directly with a fresh CancelEventArgs whose
                        // Cancel starts false; nothing reads it afterwards, so teardown continues
                        // whatever the handler sets.
                        _Closing(dxZoom, new System.ComponentModel.CancelEventArgs());
                    }
                }
            }
            if (objService != null)
            {
                // Abort stops any call still in flight before the completion handler is removed,
                // so the control is not left registered with the proxy once it is released.
                objService.Abort();
                objService.getSettlementDetailsCompleted -= objService_getSettlementDetailsCompleted;
                objService = null;
            }
            if (locontract != null)
            {
                // Same pattern for the contract proxy: abort first, then remove each of its six
                // completion handlers, then drop the reference.
                locontract.Abort();
                locontract.GetfirmBehaviourCompleted -= locontract_GetfirmBehaviourCompleted;
                locontract.RoleCheckCompleted -= locontract_RoleCheckCompleted;
                locontract.GetContractCancelledCompleted -= locontract_GetContractCancelledCompleted;
                locontract.GetOmgeoLevelrecdetCompleted -= locontract_GetOmgeoLevelrecdetCompleted;
                locontract.GetInstitutionalsummaryCompleted -= locontract_GetInstitutionalsummaryCompleted;
                locontract.ExProcTurnbrokrestoremktprocCompleted -= locontract_ExProcTurnbrokrestoremktprocCompleted;
                locontract = null;
            }
            if (dxZoom != null)
            {
                // Content is cleared and the Closing handler removed before the reference is
                // dropped, so the window no longer calls back into this control; _Closing was
                // already invoked above where it applied.
                dxZoom.Content = null;
                dxZoom.Closing -= new System.ComponentModel.CancelEventHandler(_Closing);
                dxZoom = null;
            }
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate = null;
            }
            if (objUploader != null)
            {
                // The handlers are removed through new delegate instances; delegate removal
                // matches by target and method, so these unhook the handlers added earlier before
                // the uploader itself is disposed.
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            // These handlers are detached while the controls are still referenced; the same fields
            // are set to null further down, after which these lines would throw a
            // NullReferenceException.
            cboSelectionCriteria.PopupClosed -= cboSelectionCriteria_PopupClosed;
            cboExchangeBooktype.GotFocus -= cboExchangeBooktype_Gotfocus;

            grConInstTradesummary.CurrentItemChanged -= new CurrentItemChangedEventHandler(grConInstTradesummary_FocusedRowChanged);
            cboExchangeBooktype.PopupClosed -= cboExchangeBooktype_PopupClosed;
            ccboTransactiontype.KeyDown -= ccboTransactiontype_keydown;
            dtpTransactiondate.KeyDown -= dtpTransactiondate_keydown;
            grConInstTradesummary.KeyDown -= grConInstTradesummary_keydown;
            grConInstTradesummary.KeyUp -= grConInstTradesummary_Keyup;
            grVwInstTradesummary.RowDoubleClick -= GridRow_Doubleclick;
            tbFTBreakup.GotFocus -= tbFTBreakup_Gotfocus;
            tbNSDLBreakup.GotFocus -= tbNSDLBreakup_Gotfocus;
            tbHeirarchyMonth.GotFocus -= tbHeirarchyMonth_Gotfocus;
            dtpTransactiondate.Validate -= dtpTransactiondate_Validate;
            dtpTransactiondate.GotFocus -= dtpTransactiondate_Gotfocus;

            // Each list is cleared and then released; Clear is called without a null check, so
            // every list must still exist when Dispose runs.
            _listSettlementEntity.Clear();
            _listSettlementEntity = null;
            _listzoomingopt.Clear();
            _listzoomingopt = null;
            _listselectedSettle.Clear();
            _listselectedSettle = null;

            loInstSumm.Clear();
            loInstSumm = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            // Chained assignment evaluates right to left, setting every listed string field to
            // null, including tcChildform checked at the start.
            tcProcedurename = tcXmlfile = tcOptionname = tcChildform = tcBuySell = tcFamily = tcBuySellllindicator = tcAllclientfordirectSTP = tcHotkeyManual
                            = tcTurnoverAutoRein = tcBrokReduction = tcUseraction = tcClientfilter = tcBooktypename = tcBooktype = tcExchoperation = tcExchangecode
                            = tcScripfilter = tcDisplayfilter = tcTranstype = null;

            // The date editor's handlers were detached above, so its mask is cleared and the field
            // released here; myFlipper and chkctclordbrkup are only released, not cleared.
            dtpTransactiondate.Mask = null;
            dtpTransactiondate = null;
            myFlipper = null;
            chkctclordbrkup = null;

            // The popup grid is needed to clear its columns; if GetGridControl returns null the
            // whole block is skipped and cboExchangeBooktype keeps its reference.
            if (cboExchangeBooktype != null && cboExchangeBooktype.GetGridControl() != null)
            {
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.GetGridControl().Columns.Clear();

                cboExchangeBooktype = null;
            }
            if (ccbozoomin != null)
            {
                // Each lookup combo gets the same treatment: data context, items source and
                // display and value member bindings cleared before the field is dropped.
                ccbozoomin.DataContext = null;
                ccbozoomin.ItemsSource = null;
                ccbozoomin.DisplayMember = null;
                ccbozoomin.ValueMember = null;
                ccbozoomin = null;
            }
            if (ccboTransactiontype != null)
            {
                ccboTransactiontype.DataContext = null;
                ccboTransactiontype.ItemsSource = null;
                ccboTransactiontype.DisplayMember = null;
                ccboTransactiontype.ValueMember = null;
                ccboTransactiontype = null;
            }
            if (ccbodisplayfiltercrit != null)
            {
                ccbodisplayfiltercrit.DataContext = null;
                ccbodisplayfiltercrit.ItemsSource = null;
                ccbodisplayfiltercrit.DisplayMember = null;
                ccbodisplayfiltercrit.ValueMember = null;
                ccbodisplayfiltercrit = null;
            }
            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = null;
                cboSelectionCriteria.ValueMember = null;
                cboSelectionCriteria = null;
            }
            if (ccboSTPcriterai != null)
            {
                ccboSTPcriterai.DataContext = null;
                ccboSTPcriterai.ItemsSource = null;
                ccboSTPcriterai.DisplayMember = null;
                ccboSTPcriterai.ValueMember = null;
                ccboSTPcriterai = null;
            }

            // One chained assignment each for text, mask and tooltip clears the same fifteen
            // editors in the same order, and only then is each field nulled one by one.
            ntxttotalrecs.Text = ntxtpendingSTP.Text = ntxtpendingcontracts.Text = ctxtincltt.Text = ctxtincrnet.Text = ctxtinclstt.Text = ctxtbrokincdec.Text = ctxttradecontract.Text = ctxtOrdercontract.Text = ctxtinclst.Text = ctxtincrmrkt.Text = ctxtnet4digit.Text = ctxtmkt4digit.Text = ctxtscriptcontract.Text = ctxtprintcontract.Text = null;

            ntxttotalrecs.Mask = ntxtpendingSTP.Mask = ntxtpendingcontracts.Mask = ctxtincltt.Mask = ctxtincrnet.Mask = ctxtinclstt.Mask = ctxtbrokincdec.Mask = ctxttradecontract.Mask = ctxtOrdercontract.Mask = ctxtinclst.Mask = ctxtincrmrkt.Mask = ctxtnet4digit.Mask = ctxtmkt4digit.Mask = ctxtscriptcontract.Mask = ctxtprintcontract.Mask = null;

            ntxttotalrecs.ToolTip = ntxtpendingSTP.ToolTip = ntxtpendingcontracts.ToolTip = ctxtincltt.ToolTip = ctxtincrnet.ToolTip = ctxtinclstt.ToolTip = ctxtbrokincdec.ToolTip = ctxttradecontract.ToolTip = ctxtOrdercontract.ToolTip = ctxtinclst.ToolTip = ctxtincrmrkt.ToolTip = ctxtnet4digit.ToolTip = ctxtmkt4digit.ToolTip = ctxtscriptcontract.ToolTip = ctxtprintcontract.ToolTip = null;
            ntxttotalrecs = null;
            ntxtpendingSTP = null;
            ntxtpendingcontracts = null;
            ctxtincltt = null;
            ctxtincrnet = null;
            ctxtinclstt = null;
            ctxtbrokincdec = null;
            ctxttradecontract = null;
            ctxtOrdercontract = null;
            ctxtinclst = null;
            ctxtincrmrkt = null;
            ctxtnet4digit = null;
            ctxtmkt4digit = null;
            ctxtscriptcontract = null;
            ctxtprintcontract = null;

            if (grConInstTradesummary != null)
            {
                grConInstTradesummary.DataContext = null;
                // For each of the four grids, the total summary and columns are cleared along with
                // the items source, and the matching view field is nulled in the same block
                // together with its grid.
                grConInstTradesummary.TotalSummary.Clear();
                grConInstTradesummary.ItemsSource = null;
                grConInstTradesummary.Columns.Clear();
                grConInstTradesummary = null;
                grVwInstTradesummary = null;
            }
            if (grConFTInstTradesummary != null)
            {
                grConFTInstTradesummary.DataContext = null;
                grConFTInstTradesummary.TotalSummary.Clear();
                grConFTInstTradesummary.ItemsSource = null;
                grConFTInstTradesummary.Columns.Clear();
                grConFTInstTradesummary = null;
                grVwFTInstTradesummary = null;
            }
            if (grConNSDLInstTradesummary != null)
            {
                grConNSDLInstTradesummary.DataContext = null;
                grConNSDLInstTradesummary.TotalSummary.Clear();
                grConNSDLInstTradesummary.ItemsSource = null;
                grConNSDLInstTradesummary.Columns.Clear();
                grConNSDLInstTradesummary = null;
                grVwNSDLInstTradesummary = null;
            }
            if (grConNSEITInstTradesummary != null)
            {
                grConNSEITInstTradesummary.DataContext = null;
                grConNSEITInstTradesummary.TotalSummary.Clear();
                grConNSEITInstTradesummary.ItemsSource = null;
                grConNSEITInstTradesummary.Columns.Clear();
                grConNSEITInstTradesummary = null;
                grVwNSEITInstTradesummary = null;
            }
            // Sixteen labels are cleared here, including lblBrok, which has no matching editor in
            // the block above.
            lbltotalrecs.ToolTip = lblpendingSTP.ToolTip = lblpendingcontracts.ToolTip = lblBrok.ToolTip = lblincltt.ToolTip = lblincrnet.ToolTip = lblinclstt.ToolTip = lblbrokincdec.ToolTip = lbltradecontract.ToolTip = lblOrdercontract.ToolTip = lblinclst.ToolTip = lblincrmarket.ToolTip = lblnet4digit.ToolTip = lblmkt4digit.ToolTip = lblscriptcontract.ToolTip = lblprintcontract.ToolTip = null;
            lbltotalrecs.Label = lblpendingSTP.Label = lblpendingcontracts.Label = lblBrok.Label = lblincltt.Label = lblincrnet.Label = lblinclstt.Label = lblbrokincdec.Label = lbltradecontract.Label = lblOrdercontract.Label = lblinclst.Label = lblincrmarket.Label = lblnet4digit.Label = lblmkt4digit.Label = lblscriptcontract.Label = lblprintcontract.Label = null;
            lbltotalrecs = null;
            lblpendingSTP = null;
            lblpendingcontracts = null;
            lblBrok = null;
            lblincltt = null;
            lblincrnet = null;
            lblinclstt = null;
            lblbrokincdec = null;
            lbltradecontract = null;
            lblOrdercontract = null;
            lblinclst = null;
            lblincrmarket = null;
            lblnet4digit = null;
            lblmkt4digit = null;
            lblscriptcontract = null;
            lblprintcontract = null;


            // The six criteria labels get only their label text cleared before release.
            lblstpcrit.Label = lbldisplayfiltercrit.Label = lblTransactiontype.Label = lblctclorderbrkup.Label = lblzooming.Label = lblexchandbooktype.Label = null;
            lblstpcrit = null;
            lbldisplayfiltercrit = null;
            lblTransactiontype = null;
            lblctclorderbrkup = null;
            lblzooming = null;
            lblexchandbooktype = null;

            // Tab page content is cleared before the tab items are removed from tbInstsumm, so
            // each page's inner controls are detached from both its tab and the container.
            tbHeirarchyMonth.Content = null;
            tbNSDLBreakup.Content = null;
            tbFTBreakup.Content = null;
            tbInstDetails.Content = null;
            tbInstsumm.Items.Clear(); 
            tbInstsumm = null;
            tbHeirarchyMonth = null;
            tbNSDLBreakup = null;
            tbFTBreakup = null;
            tbInstDetails = null;
            tbInstsumm = null;
            mainlauout = null;

            // Clearing DataContext and Content last drops the control's own binding source and
            // visual tree after every named child has been unhooked; _CurrActionControl is
            // released with them.
            DataContext = null;
            Content = null;
            _CurrActionControl = null;
        }
        #endregion

        #endregion

    }
}
