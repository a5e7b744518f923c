/*
 * Tears down the STT annexure print-out control when it is disposed. Dispose empties the control's
 * lists, aborts its service proxies and removes the handlers it subscribed on those proxies, on a
 * search window, on a static service factory event and on its editors. It then nulls the
 * references so the control and its data can be garbage collected. The work runs roughly in this
 * order: collections, then service clients, then UI controls, ending with the layout root, the
 * DataContext and the Content. Three check editors are declared here as fields, and the same
 * teardown releases them.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using AppControls;
using System.ComponentModel;
using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using Microsoft.VisualBasic;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.MainReportProxy;
using FenraTo.CustomControl;
using System.Windows.Input;
using DevExpress.Xpf.Core;
using Model;
using System.Windows.Controls.Primitives;
using System.Xml.Serialization;
using DevExpress.Xpf.Editors.Internal;
using FenraTo.AddonProxy;
using DevExpress.Mvvm.UI.Native;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.DayToDayProxy;



namespace FenraTo.MainReport.StatutoryReports
{
    /// <summary>
    /// Interaction logic for STTAnnexurePrintOut.xaml
    /// </summary>
    public partial class STTAnnexurePrintOut : BaseControl, IBaseControl
    {
        #region Variables
        /// <summary>
        /// These fields have no initializer, so they stay null until assigned. Dispose null-checks
        /// all three before removing their EditValueChanged, Checked, Unchecked and Loaded
        /// handlers.
        /// </summary>
        CheckEdit chkEntireBranch;
        CheckEdit chkentirezone;
        CheckEdit chkentireRegion;
        #endregion

        #region Dispose

        /// <summary>
        /// The new modifier hides any inherited Dispose instead of overriding it, so this body runs
        /// only when the call is made through a reference typed as this class.
        /// </summary>
        public new void Dispose()
        {
            // Each list is cleared before the field is nulled. Clear empties the list object
            // itself, so any other holder of the same list also stops keeping its items alive;
            // nulling only drops this control's own reference.
            if (_Branchcode != null)
            {
                _Branchcode.Clear();
                _Branchcode = null;
            }
            if (_Regioncode != null)
            {
                _Regioncode.Clear();
                _Regioncode = null;
            }
            if (_StateSC != null)
            {
                _StateSC.Clear();
                _StateSC = null;
            }
            if (_ZoneMaster != null)
            {
                _ZoneMaster.Clear();
                _ZoneMaster = null;
            }

            btnFromName = null;
            btnToName = null;
            btnUDS = null;
            chkPageSkip = null;

            // Each proxy is aborted first, and then its completed handlers are removed. Those
            // handler delegates point back at this control, so leaving them attached would let the
            // proxy keep the whole control reachable and call into it after teardown.
            if (mClient != null)
            {
                mClient.Abort();
                // A new delegate built from the same method compares equal to the one originally
                // added, because both have the same target and method, so -= finds and removes it.
                // Removing a delegate that was never added is silently ignored, so a mismatched
                // handler name would leave the subscription in place without any error.
                mClient.getCashSegmentCumulCompleted -= new EventHandler<getCashSegmentCumulCompletedEventArgs>(mClient_getCashSegmentCumulCompleted);
                mClient = null;
            }
            if (_ReportProxy != null)
            {
                _ReportProxy.Abort();
                _ReportProxy.getSttcalculationCompleted -= new EventHandler<getSttcalculationCompletedEventArgs>(_ReportProxy_getSttcalculationCompleted);
                _ReportProxy.GetDosSTTAnnexurePrintOutCompleted -= new EventHandler<GetDosSTTAnnexurePrintOutCompletedEventArgs>(_ReportProxy_GetDosSTTAnnexurePrintOutCompleted);
                _ReportProxy.getForm10dbDatFilesCompleted -= new EventHandler<getForm10dbDatFilesCompletedEventArgs>(_ReportProxy_getForm10dbDatFilesCompleted);
                _ReportProxy.getInvoicenumberCompleted -= new EventHandler<getInvoicenumberCompletedEventArgs>(_ReportProxy_getInvoicenumberCompleted);
                _ReportProxy = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.getSttcalculationPDFCompleted -= new EventHandler<AsyncCompletedEventArgs>(proxy_getSttcalculationPDFCompleted);
                _ReportProgressDuplexProxy.getInvoicenumberPDFCompleted -= new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getInvoicenumberPDFCompleted);

                // ServiceFactory is named here as a type, so PdfGeneratedCountReceived is a static
                // event. A static event keeps its subscribers reachable for the life of the
                // application, so without this removal the control could not be collected.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
                _ReportProgressDuplexProxy = null;
            }
            // Neither this client nor _proxymain is aborted. Only their completion handlers are
            // detached before the references are dropped.
            if (loWebSrv != null)
            {
                loWebSrv.GetfirmBehaviourCompleted -= new EventHandler<GetfirmBehaviourCompletedEventArgs>(loWebSrv_GetfirmBehaviourCompleted);
                loWebSrv = null;
            }
            if (_proxymain != null)
            {
                _proxymain.CombineDatFilesServCompleted -= new EventHandler<CombineDatFilesServCompletedEventArgs>(_proxymain_CombineDatFilesServCompleted);
                _proxymain = null;
            }
            // The search window raises three events into this control. Detaching them lets the
            // window outlive the control without holding it.
            if (lo_UdsWnd != null)
            {
                lo_UdsWnd.RadioButtonChecked -= new EventHandler(lo_UdsWnd_RadioButtonChecked);
                lo_UdsWnd.Closed -= new EventHandler(lo_UdsWnd_Closed);
                lo_UdsWnd.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
                lo_UdsWnd = null;
            }

            if (_MainReport != null)
            {
                _MainReport.Abort();
                // This method-group syntax is equivalent to wrapping the handler in a new
                // delegate, as the other removals do.
                _MainReport.getJournalRegisterCompleted -= mClient_getJournalRegisterCompleted;
                _MainReport = null;
            }
            // This client is only aborted, since no handlers are removed from it.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            #region Control Events
            if (chkEntireBranch != null)
            {
                chkEntireBranch.EditValueChanged -= new EditValueChangedEventHandler(chkEntireBranch_EditValueChanged);
                chkEntireBranch.Checked -= new RoutedEventHandler(chkEntireBranch_Checked);
                chkEntireBranch.Unchecked -= new RoutedEventHandler(chkEntireBranch_Unchecked);
                chkEntireBranch.Loaded -= new RoutedEventHandler(chkEntireBranch_Loaded);
                chkEntireBranch = null;
            }
            if (chkentirezone != null)
            {
                chkentirezone.EditValueChanged -= new EditValueChangedEventHandler(chkentirezone_EditValueChanged);
                chkentirezone.Checked -= new RoutedEventHandler(chkentireZone_Checked);
                chkentirezone.Unchecked -= new RoutedEventHandler(chkentireZone_Unchecked);
                chkentirezone.Loaded -= new RoutedEventHandler(chkentireZone_Loaded);
                chkentirezone = null;
            }
            if (chkentireRegion != null)
            {
                chkentireRegion.EditValueChanged -= new EditValueChangedEventHandler(chkentireRegion_EditValueChanged);
                chkentireRegion.Checked -= new RoutedEventHandler(chkentireRegion_Checked);
                chkentireRegion.Unchecked -= new RoutedEventHandler(chkentireRegion_Unchecked);
                chkentireRegion.Loaded -= new RoutedEventHandler(chkentireRegion_Loaded);
                chkentireRegion = null;
            }
            // Clearing Template drops the control template instance, so its visual elements no
            // longer reference this lookup.
            if (lcRegion != null)
            {
                lcRegion.PopupClosed -= new ClosePopupEventHandler(leRegion_PopupClosed);
                lcRegion.KeyDown -= AllLook_KeyDown;
                lcRegion.Template = null;
                lcRegion = null;
            }

            // Unlike the guarded blocks above, this block and the editor blocks after it use the
            // field directly. They rely on the controls still being set, so a second Dispose call
            // would throw a NullReferenceException here.
            ccboZone.SelectedIndexChanged -= ccboZone_SelectedIndexChanged;
            ccboZone.KeyDown -= ccboZone_KeyDown;
            // Setting ItemsSource to null detaches the bound collection, so the combo box stops
            // holding and showing its items.
            ccboZone.ItemsSource = null;
            ccboZone.ItemTemplate = null;
            ccboZone = null;

            grBookType = null;
            grEntireBookType = null;
            grEntireExchange = null;
            DuplexExpStatus = null;
            grExchange = null;

            grSegment = null;

            grSettlement = null;
            layoutGroup1 = null;
            // layoutItem1's template is released before its reference is dropped, in the same way
            // as lcRegion's.
            layoutItem1.Template = null;
            layoutItem1 = null;

            dtpFromDate = null;
            dtpToDate = null;
            lygSel = null;
            if (chkRangeUDS != null)
            {
                chkRangeUDS.SelectedIndexChangedHandler -= chkRangeUDS_SelectedIndexChangedHandler;
                chkRangeUDS = null;
            }
            ccboSendOutput.KeyDown -= new KeyEventHandler(ccboSendOutput_KeyDown);
            ccboSendOutput.PopupOpened -= new RoutedEventHandler(ccboSendOutput_PopupOpened);
            ccboSendOutput.SelectedIndexChanged -= new RoutedEventHandler(ccboSendOutput_SelectedIndexChanged);
            ccboSendOutput.ItemsSource = null;
            ccboSendOutput = null;

            ctxtFileName.LostFocus -= new RoutedEventHandler(ctxtFileName_LostFocus);
            ctxtFileName = null;

            // ccboSegment uses handlers named for other editors (ccboOutputFormat_KeyDown and
            // ccboSendOutput_PopupOpened). The names here must match the handlers that were
            // attached, or the removal does nothing.
            ccboSegment.KeyDown -= new KeyEventHandler(ccboOutputFormat_KeyDown);
            ccboSegment.PopupOpened -= new RoutedEventHandler(ccboSendOutput_PopupOpened);
            ccboSegment.SelectedIndexChanged -= new RoutedEventHandler(ccboSegment_SelectedIndexChanged);
            ccboSegment.ItemsSource = null;
            ccboSegment = null;

            chkEntireExchange.Checked -= new RoutedEventHandler(chkEntireExchange_Checked);
            chkEntireExchange.Unchecked -= new RoutedEventHandler(chkEntireExchange_Unchecked);
            chkEntireExchange = null;

            ccboExchange.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            ccboExchange.SelectedIndexChanged -= new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            ccboExchange.ItemsSource = null;
            ccboExchange = null;

            chkEntireBookType.Checked -= new RoutedEventHandler(chkEntireBookType_Checked);
            chkEntireBookType.Unchecked -= new RoutedEventHandler(chkEntireBookType_Unchecked);
            chkEntireBookType = null;

            cboOperationType.ItemsSource = null;
            cboOperationType = null;

            ccboBranch.PopupClosed -= new ClosePopupEventHandler(leBranch_PopupClosed);
            ccboBranch.KeyDown -= AllLook_KeyDown;
            ccboBranch.ItemsSource = null;
            ccboBranch = null;

            cboState.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cboState.ItemsSource = null;
            cboState = null;

            cboSelectionCriteria.ItemsSource = null;
            cboSelectionCriteria = null;

            cbcBookType.KeyDown -= new KeyEventHandler(cbcBookType_KeyDown);
            cbcBookType.PopupOpened -= new RoutedEventHandler(cbcBookType_PopupOpened);
            cbcBookType.ItemsSource = null;
            cbcBookType = null;

            chkEntireAc.Checked -= new RoutedEventHandler(chkEntireAc_Checked);
            chkEntireAc.Unchecked -= new RoutedEventHandler(chkEntireAc_Unchecked);
            chkEntireAc = null;

            chkAlphSlctn.Checked -= new RoutedEventHandler(chkAlphSlctn_Checked);
            chkAlphSlctn.Unchecked -= new RoutedEventHandler(chkAlphSlctn_Unchecked);
            chkAlphSlctn.KeyDown -= new KeyEventHandler(chkAlphSlctn_KeyDown);
            chkAlphSlctn = null;

            // Removing the control's own Loaded handler stops FloatingWindow_Loaded from running
            // again if the element is later loaded into a visual tree.
            this.Loaded -= new RoutedEventHandler(FloatingWindow_Loaded);
            prgrBarPrint = null;
            lxBookType = null;
            lxEntireBookType = null;
            lxFromDate = null;
            lxFromSettlement = null;
            lxToDate = null;
            lxToSettlement = null;
            lyState = null;
            lytAlphSlctn = null;

            // The selection criteria list follows the same clear-then-null order as the lists at
            // the top.
            if (SelCri != null)
            {
                SelCri.Clear();
                SelCri = null;
            }

            spnSettlement = null;
            spnSettleTo = null;
            txtFromName = null;
            txtTo = null;
            txtToName = null;
            txtUdsSelection = null;
            // Content is cleared before the reference is dropped, so the hosted element is
            // detached from this item.
            tbExportStatus.Content = null;
            tbExportStatus = null;
            tbItmPage.Content = null;
            tbItmPage = null;           
            // Removes every tab item from the tab control, detaching those pages from it before
            // the reference goes.
            tbCntlMain.Items.Clear();
            tbCntlMain = null;
            lytEntireAc = null;
            lytFileName = null;
            lytFrom = null;
            lytFromName = null;
            lytGrpBranch1.HeaderTemplate = null;
            lytGrpBranch1 = null;
            lytGrpMain = null;
            lytGrpRegion.HeaderTemplate = null;
            lytGrpRegion = null;
            // Assignment is right-associative, so this one statement sets all four layout
            // references to null. The chained assignments below work the same way.
            lytGrpTop = lytsubgrp = lytSelcetion = lytsubSel = null;
            lytGrpZone.HeaderTemplate = null;
            lytGrpZone = lygPrint = null;
            lytOperationType = null;
            lytRangeUDS = lytcopy = null;
            lytRepSlctn = null;
            lytSelectionCrt = null;
            lytTo = null;
            lytToName = null;
            lytUdsRange = null;
            lytZnRgBr = null;
            navCrud = null;
            ntxtNoOfCopies = null;
            lytPgskip = null;
            chkPageSkip = null;
            txtFrom = null;

            // The PDF status list is emptied before its reference is dropped, like the other
            // collections.
            if (pdfStatuslist != null)
            {
                pdfStatuslist.Clear();
                pdfStatuslist = null;
            }

            LayReg = null;
            LayZone = null;
            lblEntireExchange = null;
            lblExchange = null;
            lblSegment = null;
            OptionType = null;

            _BookType = null;
            // loExchange, listClients, lstSlctOutput, loNamingConvention and mlist each follow the
            // same null-check, clear and null order.
            if (loExchange != null)
            {
                loExchange.Clear();
                loExchange = null;
            }
            if (listClients != null)
            {
                listClients.Clear();
                listClients = null;
            }
            lcPreviousUDS = null;
            tcMainstring = null;
            tcSubString = null;
            if (lstSlctOutput != null)
            {
                lstSlctOutput.Clear();
                lstSlctOutput = null;
            }
            if (loNamingConvention != null)
            {
                loNamingConvention.Clear();
                loNamingConvention = null;
            }
            lo_UdsWnd = null;
            if (mlist != null)
            {
                mlist.Clear();
                mlist = null;
            }
            lcRangeUDS = lcUDSstring = null;
            lytOriginal = null;
            lyFileNm = null;
            DigDownLocation = null;
            chkOriginalCopy = null;
            // ValueMember and DisplayMember are cleared along with ItemsSource, so no member paths
            // remain set on the editor.
            if (ccboNamingConvention != null)
            {
                ccboNamingConvention.KeyDown -= ccboNamingConvention_KeyDown;
                ccboNamingConvention.ValueMember = null;
                ccboNamingConvention.DisplayMember = null;
                ccboNamingConvention.ItemsSource = null;
                ccboNamingConvention = null;
            }
            // Clearing DataContext on LayoutRoot and on the control stops their bindings from
            // resolving against the old data. Content is set to null last, so the visual tree is
            // detached from the control only after all the named parts have been released.
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            _CurrActionControl = null;
            base.DataContext = null;
            loSegmentType = null;
            base.Content = null;

            #endregion
        }

        #endregion
    }
}
