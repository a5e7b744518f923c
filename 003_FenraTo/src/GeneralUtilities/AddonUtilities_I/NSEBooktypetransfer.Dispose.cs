/*
 * Releases everything the NSE book type transfer control holds when it is torn down. Dispose first
 * detaches the completion handlers from the four service proxies, calls Abort on each and drops
 * it. It then empties the settlement list, unhooks the handlers on the input and button controls,
 * clears grid columns, tab items and bindings, and sets each field to null. Each handler is
 * detached before its owner is set to null, because afterwards the reference needed to detach it
 * is gone. Some members are checked for null first and others are not, so all the unchecked ones
 * must still be set when Dispose runs.
 */
#region [Namespaces]

#region [System]
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
#endregion [System]

#region [LDNameSpaces]
using AppControls;
using FenraTo;
using FenraTo.ImportProxy;
using FenraTo.UtilityServiceProxy;
using FenraTo.MainReportProxy;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Editors;
using FenraTo.GeneralUtilities.AddonUtilities_I;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using FenraTo.AddonProxy;
using ICSharpCode.SharpZipLib.Zip;

using FenraTo.GeneralUtilities;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Ribbon;
#endregion [LDNameSpaces]

#endregion [Namespaces]

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    public partial class NSEBooktypetransfer : AppControls.BaseControl, IBaseControl
    {
        /// <summary>
        /// Apart from the proxies, the settlement list, gribsesecalloc and CboExchmg, members are
        /// used without a null check. After one call CboExch is already null, so a second call
        /// throws a NullReferenceException at the CboExch line.
        /// </summary>
        public void Dispose()
        {
            // The proxy stays null after this block, so a second call skips it.
            if (loUtilitySrv != null)
            {
                // Removing each completion handler stops late callbacks from reaching this control
                // after it has been torn down.
                loUtilitySrv.TransferNseBooktypeCompleted -= lodata_TransferNseBooktypeCompleted;
                loUtilitySrv.GetObreTroLienDetailsCompleted -= lodata_GetObreTroLienDetailsCompleted;
                loUtilitySrv.GetAutoStrikemodificationCompleted -= lodata_GetAutoStrikemodificationCompleted;
                loUtilitySrv.NseAuctionFileTransferCompleted -= loUtilitySrv_NseAuctionFileTransferCompleted;
                loUtilitySrv.BseAuctionFileTransferCompleted -= loUtilitySrv_BseAuctionFileTransferCompleted;
                loUtilitySrv.physicalflagCompleted -= loUtilitySrv_physicalflagCompleted;
                // Abort runs only after every handler has been removed, and the field is set to
                // null only after Abort, because the reference is needed for both.
                loUtilitySrv.Abort();
                loUtilitySrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.getExchfilenameCompleted -= mOptionHistory_getExchfilenameCompleted;
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= loMainWebSrv_getSettlementmasterCompleted;
                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.CheckTradeRoleCompleted -= loWebSrv_CheckTradeRoleCompleted;
                loWebSrv.Abort();
                loWebSrv = null;
            }

            // The list is emptied before its field is set to null, so no other holder of the same
            // list keeps its settlement entries.
            if (lstStlemntMstr != null)
            {
                lstStlemntMstr.Clear();
                lstStlemntMstr = null;
            }
            // Removing with a new delegate works because delegate removal matches by target and
            // method, not by instance.
            this.CboExch.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.CboExch_SelectedIndexChanged);
            this.CboExch.KeyDown -= new KeyEventHandler(cboExch_keydown);
            this.CboExch = null;
            this.lblCCLookup = null;
            this.CboCCLookup.ItemsSource = null;
            this.CboCCLookup = null;
            this.mfh = null;

            // One chained assignment sets every listed field to null, read from right to left.
            this.lcNseTranferfile = this.OptionName = this.tcExchOperation = this._SelectedSettlement = this.lcAutoposFile
                = this.lcBooktype = this.lcBookType = this.lcExchange = this.lcExchangecode = this.lcExchOperation
                = this.lcExistingposFile = this.lcGroupCode = this.lcNseAuctionFile = this.lcNseReportFile
                = this.lcSegmentPermitted = this.strRoleName = this.tcFobgfile = null;
            // The corporate action counter is a value type, so it is reset to zero instead of
            // null.
            this.tnCorporateaction = 0;
            this.objAutoTrade = null;
            this._CurrActionControl = null;
            this.layoutItems = null;

            this.lyoutTop = this.lgCharges = this.lgmainstrikeprice = this.lgNseFileCon = this.lgtradeupload
                = this.lyFobli = this.lygrid = this.lyNseBookType = this.lystrikefile = this.lystrikepricemodi
                = this.lytgAdjPosFile = this.lytgOtherDetails = this.lytgOtherDetails1 = this.lytgOtherDetails2
                = this.lytgSelctCriteria = this.lytgStrikeFile = null;
            this.UploadVar = null;
            this.txtFileName = this.txtFileName1 = this.txtFileName2 = this.txtFoObliga
                = this.txtpenalty = this.txtsttcharge = this.txtSymbol = null;

            // btnPath is used here without a null check, so it must still be set.
            btnPath.Click -= new System.Windows.RoutedEventHandler(btnPath_Click);
            // The grid's data context and items source are cleared only when the grid exists.
            // grbsealloc and gribsesecalloc are set to null either way.
            if (gribsesecalloc != null)
            {
                gribsesecalloc.DataContext = null;
                gribsesecalloc.ItemsSource = null;

            }
            grbsealloc = null;
            gribsesecalloc = null;
            this.lygbseallocsec = null;
            // btnPath1 shares btnPath_Click with btnPath, so the same handler is removed from both
            // buttons.
            this.btnPath1.Click -= new System.Windows.RoutedEventHandler(btnPath_Click);
            this.btnPath2.Click -= new System.Windows.RoutedEventHandler(btnPath2_Click);
            this.btnPath3.Click -= new System.Windows.RoutedEventHandler(btnPath3_Click);
            this.btnPath = this.btnPath1 = this.btnPath2 = this.btnPath3 = null;

            this.lblNSETrf = this.lblExch = this.lblchk = this.lblAddDollar = this.lblAdjusted = this.lblAutoBreakup
                = this.lblBreakupasMarkup = this.lblCalServiceTax = this.lblExisting = this.lblFobli
                = this.lblInternalShortage = this.lyAction = this.lyBreakup = this.lychkCSV = this.lychkFTP
                = this.lycrud = this.lyExch = this.lyInclDollar = this.lyStrikeCtrl = this.lysymbol
                = this.lytradeupload = null;

            // This handler is removed before the chained assignment below sets chkcorpact to null.
            this.chkcorpact.EditValueChanged -= chkcorpact_EditValueChanged;
            this.chkInternalShortage = this.chkInclDollar = this.chkFTPfile = this.chkCSVfile = this.chkCalServiceTaxe
                = this.chkBreakupasMarkup = this.chkBreakup = this.chkAutoTrade = this.chkAddDollar
                = this.chkAutoBreakUp = this.chkcorpact = null;
            // dtTransDate_LostFocus is hooked to the Validate event, not to LostFocus, so it is
            // removed from Validate.
            this.dtTransDate.Validate -= dtTransDate_LostFocus;
            this.dtTransDate = null;
            // Columns and item sources are cleared while both grids are still referenced. Setting
            // the fields to null alone would leave the grids holding their rows and columns.
            gridObreTro.Columns.Clear();
            gridTrade.Columns.Clear();
            gridObreTro.ItemsSource = null;
            gridTrade.ItemsSource = null;
            gridObreTro = gridTrade = null;
            lcMainFileName = null;
            grVwChgExeDate = grVwTradeData = null;
            prgrBar = null;
            // actCtrl keeps this reference until after the tab items are handled; it is set to
            // null further down.
            this.actCtrl.Loaded -= actCtrl_Loaded;
            // The tab items are removed from tbCntlMain first. Their content is then cleared
            // through the tbiAuction and tbiTrade fields, which still point to them.
            this.tbCntlMain.Items.Clear();
            
            tbCntlMain = null;
            this.tbiAuction.Content = null;
            this.tbiTrade.Content = null;
            this.tbiAuction = null;
            this.tbiTrade = null;
            // leExchBookType_PopupClosed is detached before the items source and the field are
            // cleared.
            this.leExchBookType.PopupClosed -= leExchBookType_PopupClosed;
            this.leExchBookType.ItemsSource = null;
            this.leExchBookType = null;
            this.btnbasic = null;
            
            this.actCtrl = null;
            objDialog = null;

            crud = null;

            // Clearing DataContext and Content detaches the control's bindings and visual tree.
            this.DataContext = null;
            this.Content = null;

            this.lcDataType = null;
            this.lcColumnVisible = null;
            this.lcFieldName = null;
            this.lcColumnWidth = null;
            this.lcFieldHeader = null;
            lcColumnSummary = null;
            grdcolumnGenerate = null;
            dtTransDatemg = null;
            dtTransDate1 = null;
            // CboExchmg is the only combo here that is checked for null before its members are
            // cleared.
            if (CboExchmg != null)
            {
                CboExchmg.DataContext = null;
                CboExchmg.ItemsSource = null;
                CboExchmg.DisplayMember = null;
                CboExchmg.ValueMember = null;
            }
            CboExchmg = null;

            // lblExchmg, lytrans and lytransmg are used without a null check. Their Label and
            // Content are cleared before each field is set to null.
            lblExchmg.Label = null;
            lblExchmg.Content = null;
            lblExchmg = null;
            // lcFileTyp is reset to an empty string instead of null.
            lcFileTyp = string.Empty;
            lytrans.Label = null;
            lytrans.Content = null;
            lytrans = null;
            lytransmg.Label = null;
            lytransmg.Content = null;
            lytransmg = null;
        }
    }
}
