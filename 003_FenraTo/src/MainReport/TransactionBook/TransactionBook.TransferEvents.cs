/*
 * Handles the completion callbacks of the asynchronous service clients mClient and _DayToDay,
 * along with the combo box, date and check box events of the TransactionBook control. Each
 * completion handler unsubscribes itself and clears IsLoading. Most then check the error through
 * DeCompressor.ErrorHandle, unpack the result, and either bind it to a grid or show a message. The
 * handlers share fields of the partial class such as mContainer, _Poatrf, _DematRe,
 * _listSettlementEntity and _benoperation. dtTransaction_LostFocus subscribes a completion handler
 * just before each async call, and that handler removes itself when it runs, so every request gets
 * exactly one callback.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.IO;
using System.Globalization;

using Microsoft.VisualBasic;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.WPFCompatibility;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Accordion;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Grid;

using TalteTra;
using Model;
using FenraTo;
using FenraTo.LDErrorWriter;
using FenraTo.DayToDayProxy;
using FenraTo.MainReportProxy;
using Microsoft.Win32;
using AppControls;
using SolvoRa;

namespace FenraTo.MainReport.TransactionBook
{
	/// <summary>
	/// Interaction logic for TransactionBook.xaml
	/// </summary>
	public partial class TransactionBook : BaseControl
	{
        #region -- Event Service - [ Client ] --

        /*Code Start For Save DematPenToInProc*/
        void mClient_LDSave_DematPenToInProcCompleted(object sender, LDSave_DematPenToInProcCompletedEventArgs e)
		{
            // Removing the handler pairs with the subscription made before the async call; if it
            // stayed attached, the next call would run this handler once for each earlier
            // subscription.
            mClient.LDSave_DematPenToInProcCompleted -= new EventHandler<LDSave_DematPenToInProcCompletedEventArgs>(mClient_LDSave_DematPenToInProcCompleted);
            IsLoading = false;
            // Only a null error shows the returned text; on an error nothing is shown here,
            // because this handler does not go through DeCompressor.ErrorHandle.
            if (e.Error == null)
            {
                MessageHelper.Show(e.Result);
            }
        }
        /*Code End For Save DematPenToInProc*/
		
		/*Code Start For SebiReport*/
        void mClient_getFundReleaseClientCompleted(object sender, getFundReleaseClientCompletedEventArgs e)
		{
			IsLoading = false;
			mClient.getFundReleaseClientCompleted -= new EventHandler<getFundReleaseClientCompletedEventArgs>(mClient_getFundReleaseClientCompleted);
			// Clearing mContainer first means a failed Execute cannot leave the container from an
			// earlier call in place.
			mContainer = null;
			// The unpacked container is read by position: index 0 fills the flush-out client grid,
			// index 1 the client stock grid and index 2 the finance report grid, so the server
			// must return at least three entries in that order.
			if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer)) 
			{
				_SebiFlushClient = DeCompressor.Execute<List<Model.ModSebiFlushClient>>(mContainer[0].ListItem);
				// Setting ItemsSource to null before assigning the new list makes the grid rebind
				// even when it receives the same list reference.
				grdFlushOutClient.ItemsSource = null; grdFlushOutClient.ItemsSource = _SebiFlushClient;
				_SebiFlushClientStock = DeCompressor.Execute<List<Model.ModSebiFlushClientStock>>(mContainer[1].ListItem);
				grdSebiClientStockReport.ItemsSource = null; grdSebiClientStockReport.ItemsSource = _SebiFlushClientStock;
				_ModSebliFinanceReport = DeCompressor.Execute<List<Model.ModSebliFinanceReport>>(mContainer[2].ListItem);
				grdSebiClientFinanceReport.ItemsSource = null; grdSebiClientFinanceReport.ItemsSource = _ModSebliFinanceReport;
			}
		}

        void mClient_getImageSEBICompleted(object sender, getImageSEBICompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getImageSEBICompleted -= new EventHandler<getImageSEBICompletedEventArgs>(mClient_getImageSEBICompleted);
            // Only the error is checked here; ZipName and ZipStream are read from e.Result
            // directly.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result lResult = MessageHelper.Show("Would you like to Save SEBI File ?", "Save", MsgBoxBtnType.YesNo);
                if (lResult == ErrorWindow.Result.Yes)
                {
                    fileDialog = new SaveFileDialog();
                    fileDialog.DefaultExt = "*.Zip";
                    fileDialog.Filter = "All files (*.Zip)|*.Zip";
                    FileName = e.Result.ZipName;
                    // Every ".csv" in the server's file name becomes ".zip" to match the dialog
                    // filter, so "report.csv" is offered as "report.zip".
                    FileName = FileName.Replace(".csv", ".zip");
                    fileDialog.DefaultFileName = FileName;

                    bool? blResult = fileDialog.ShowDialog();
                    // ShowDialog returns a nullable bool, and only an explicit true, meaning the
                    // user chose Save, writes the file.
                    if (blResult == true)
                    {
                        // The byte array is written unchanged to the stream the dialog opens, and
                        // closing the writer also closes that stream.
                        BinaryWriter writer = new BinaryWriter(fileDialog.OpenFile());
                        writer.Write(e.Result.ZipStream);
                        writer.Close();
                        ErrorWindow.Result lResult1 = MessageHelper.Show("Zip file Downloaded Successfully", "Message", MsgBoxBtnType.Ok);
                        // The saved file is passed to DeCompressor.UnZipFileOpen only after the
                        // user confirms the success message with Ok.
                        if (lResult1 == ErrorWindow.Result.Ok)
                            DeCompressor.UnZipFileOpen(fileDialog.FileName);
                    }
                }
            }
        }

		/*Code End For SebiReport*/

        /*Code Start For PoaTransfer*/
        void mClient_PoaTransferCompleted(object sender, PoaTransferCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.PoaTransferCompleted -= new EventHandler<PoaTransferCompletedEventArgs>(mClient_PoaTransferCompleted);
            // _Poatrf is reset before Execute so that a failed call leaves it null instead of
            // holding the previous result.
            _Poatrf = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _Poatrf))
            {
                // A null or empty result shows "No Data Found" with focus on dtTransaction and
                // disables both Authorize and Export.
                if (_Poatrf != null && _Poatrf.Count > 0)
                {
                    grdTrnBook.ItemsSource = _Poatrf; BtnBasic.EnableButton(ButtonType.Authorize, true);
                    // For options brAddonUtili1304 and brAddonUtili1415, Export follows
                    // lOptionEnable; for any other option it is enabled whenever rows are
                    // returned.
                    BtnBasic.EnableButton(ButtonType.Export, (OptionType == "brAddonUtili1304" || OptionType == "brAddonUtili1415") ? lOptionEnable : true);
                }
                else { MessageHelper.Show("No Data Found", "No Data", dtTransaction); BtnBasic.EnableButton(ButtonType.Authorize, false); BtnBasic.EnableButton(ButtonType.Export, false); }
            }
        }
        /*Code end For PoaTransfer*/
		
        /*Code Start For DeleteStratTransfer*/
        void _DayToDay_getDeleteStockTransferCompleted(object sender, getDeleteStockTransferCompletedEventArgs e)
        {
            _DayToDay.getDeleteStockTransferCompleted -= new EventHandler<getDeleteStockTransferCompletedEventArgs>(_DayToDay_getDeleteStockTransferCompleted);
            IsLoading = false;
            mContainer = null;
            // The grid is cleared before the result is checked, so it stays empty after an error
            // or an empty result.
            grdTrnBook.ItemsSource = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
            {
                List<modDeleteStockTransfer> lstgetAll = DeCompressor.Execute<List<modDeleteStockTransfer>>(mContainer[0].ListItem);
                // An empty list disables only Export; Authorize keeps whatever state it had
                // before.
                if (lstgetAll != null && lstgetAll.Count > 0) 
                {
                    grdTrnBook.ItemsSource = lstgetAll;
                    // Row navigation makes the grid move focus by whole rows instead of by cells
                    // for this result.
                    tblTrnBook.NavigationStyle = GridViewNavigationStyle.Row;
                    BtnBasic.EnableButton(ButtonType.Export, true);
                    BtnBasic.EnableButton(ButtonType.Authorize, true);
                }
                else { BtnBasic.EnableButton(ButtonType.Export, false); }
            }
        }

        void _DayToDay_setDeleteStockTransferCompleted(object sender, setDeleteStockTransferCompletedEventArgs e)
        {
            _DayToDay.setDeleteStockTransferCompleted -= new EventHandler<setDeleteStockTransferCompletedEventArgs>(_DayToDay_setDeleteStockTransferCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // A blank or whitespace-only reply shows no message.
                if (!string.IsNullOrWhiteSpace(e.Result))
                { MessageHelper.Show(e.Result); }
            }
        }
        /*Code End For DeleteStratTransfer*/

		#endregion

        #region -- UserDefined Events --

        private void PART_GridControl_StartSorting(object sender, SLRoutedEventArgs e)
        {
            GridControl grid = (sender as GridControl);
            // The column is found through the first entry in the grid's sort list.
            var column = grid.Columns[grid.SortInfo[0].FieldName];
            // A sort on the NSelect column is used as a select-all toggle for the settlement
            // entries in cboExchangeBooktype, not as an ordinary sort.
            if (column.FieldName == "NSelect")
            {
                List<getSettlementMaster> listitemsource = (cboExchangeBooktype.ItemsSource as List<getSettlementMaster>);
                if (_listSettlementEntity != null && listitemsource != null && listitemsource.Count > 0)
                {
                    // Every entry receives the current SortingFlag, and the flag is flipped
                    // afterwards, so successive sorts alternate between selecting all entries and
                    // clearing all of them.
                    _listSettlementEntity.ForEach(x => x.NSelect = SortingFlag);
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    if (SortingFlag)
                    {
                        cboExchangeBooktype.Text = "(All Selected)";
                    }
                    else
                    {
                        cboExchangeBooktype.Text = "";
                    }
                    // The flag is flipped only when there were entries to update, so a sort with
                    // an empty list does not change the next toggle.
                    SortingFlag = !SortingFlag;
                }
            }
        }

        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
                try
                {
                    // For brGeneralDed1746 the combo acts as a single selection, shown as
                    // EXCHCODE-GROUPCODE-VALLAN; codes A and B with VALLAN 5 display as "A-B-5".
                    if (OptionType.Equals("brGeneralDed1746") && cboExchangeBooktype.SelectedItem != null)
                    {
                        getSettlementMaster gselection = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                        string strSelectionCriteria = gselection.EXCHCODE + "-" + gselection.GROUPCODE + "-" + gselection.VALLAN;
                        cboExchangeBooktype.Text = strSelectionCriteria;
                    }
                    else
                    {
                        // For every other option, the selection is built from the entries whose
                        // NSelect flag is true.
                        _listselected = new List<getSettlementMaster>();
                        _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                        if (_listselected.Count > 0)
                        {
                            int cntbook = _listselected.Where(p => p.GROUPCODE.Equals("FU") || p.GROUPCODE.Equals("YF") || p.GROUPCODE.Equals("YE")).Count();
                            string strSelectionCriteria = string.Empty;
                            for (int i = 0; i < _listselected.Count; i++)
                            {
                                // Each selected entry appends "EXCHCODE,GROUPNAME,VALLAN; " to the
                                // string, and the trailing "; " is trimmed afterwards; two entries
                                // give "X,G1,1; Y,G2,2".
                                strSelectionCriteria += string.Format("{0},{1},{2}; ", _listselected[i].EXCHCODE, _listselected[i].GROUPNAME, _listselected[i].VALLAN);
                            }
                            if (strSelectionCriteria.Length > 0) strSelectionCriteria = strSelectionCriteria.Substring(0, strSelectionCriteria.Length - 2);
                            string stext; string gtextms; int ptr;
                            // Helper.ExchBookSettle receives the combo box itself and returns
                            // gtextms, stext and ptr through out parameters.
                            Helper.ExchBookSettle(cboExchangeBooktype, out gtextms, out stext, out ptr);
                        }
                        else
                        {
                            cboExchangeBooktype.Text = string.Empty;
                        }
                        // _listselected is set to null after use, so each popup close rebuilds it
                        // from the current NSelect flags.
                        _listselected = null;
                    }
                }
                catch (Exception ex)
                {
                    // An exception is logged with its message, stack trace and this method's name
                    // and is not rethrown, so closing the popup never fails visibly.
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            
        }

        private void cboMark_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // The marking runs only when the grid has visible rows.
            if (grdTrnBook.VisibleRowCount > 0)
            {
                for (int i = 0; i < grdTrnBook.VisibleRowCount; i++)
                {
                    // Each "Mark All" phrase in the combo text sets the matching sale quantity
                    // column to zero for each visible row, and more than one phrase can apply at
                    // once.
                    if (cboMark.Text.Contains("Mark All 1st Settle as Zero")) grdTrnBook.SetCellValue(i, grdTrnBook.Columns["NSALEQTY1"], 0);
                    if (cboMark.Text.Contains("Mark All 2nd Settle as Zero")) grdTrnBook.SetCellValue(i, grdTrnBook.Columns["NSALEQTY2"], 0);
                    if (cboMark.Text.Contains("Mark All 3rd Settle as Zero")) grdTrnBook.SetCellValue(i, grdTrnBook.Columns["NSALEQTY3"], 0);
                }
                // Committing the edit pushes the values set in the loop into the bound rows before
                // focus returns to cboMark.
                tblTrnBook.CommitEditing(true, false);
                cboMark.Focus();
            }
            // When _benoperation disables controls, the new text is compared with the stored
            // selection after RemStr strips the marker phrases and semicolons; any other
            // difference restores the stored text.
            if (_benoperation.DisableCtrl && RemStr(cboMark.Text) != RemStr(_benoperation.tcselection))
            {
                MessageHelper.Show("You Can not able to change selection criteria");
                cboMark.Text = _benoperation.tcselection;
            }
        }

        /// <summary>
        /// Null or whitespace input returns an empty string; otherwise the listed phrases and all
        /// semicolons are removed, so "Mark All 1st Settle as Zero;Ignore Auction Booktype" becomes
        /// an empty string.
        /// </summary>
        private string RemStr(string Param)
        {
            if (string.IsNullOrWhiteSpace(Param))
                return "";
            else
                return Param.Replace("Mark All 1st Settle as Zero", "").Replace("Mark All 2nd Settle as Zero", "").Replace("Ignore Auction Booktype", "").Replace(";", "");
        }

        private void dtTransaction_LostFocus(object sender, RoutedEventArgs e)
        {
            #region "Option wise blocked"
            // The listed options, and any of the three BillGen verification flags, skip loading
            // when the date loses focus.
            if (OptionType != "brShareRegis1581" && OptionType != "brShareRegis2198" && OptionType != "brMISReports559" && OptionType != "brSpanMargin1154" && OptionType != "brSpanMargin1156"
                && OptionType != "brSystemSupp2402" && OptionType != "brSystemSupp2403" && OptionType != "brSystemSupp2427" && OptionType != "brMISReports1489" && OptionType != "brMainReport2317"
                && OptionType != "brVallanWise294" && OptionType != "brShareRegisDemat"
                && OptionType != "brSEBIInspec2620" && OptionType != "braddon32808" && OptionType != "brCorporateB2678" && OptionType != "brSystemSupp2859"
                && !BillGenSttVer && !BillGenStampVer && !BillGenClientVer)
            {
                // A new reports client is created on each focus loss that is not blocked, and the
                // completion handlers below attach to that instance.
                mClient = ServiceFactory.CreateMainReportsClient();
                // dttrstor holds the last date that was loaded, so leaving the picker with an
                // unchanged date starts no new request.
                if (dttrstor != dtTransaction.DateTime)
                {
                    dttrstor = dtTransaction.DateTime;
                    // brDematStock829 loads the settlement master instead of transaction details;
                    // its reply is handled by mClient_getSettlementmasterCompleted.
                    if (OptionType == "brDematStock829")
                    {
                        {
                            mClient.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(mClient_getSettlementmasterCompleted);
                            mClient.getSettlementmasterAsync(9, "DematStock829", "", 0, dtTransaction.DateTime.Date, null);
                        }
                    }
                    else
                    {
                        if (OptionType == "brDematStock822" || OptionType == "brDematStock824" || OptionType == "brAddonUtili1415"  || OptionType == "brBrokerageD344") 
                        {
                            // The first ten characters of the date's string form are parsed as
                            // dd/MM/yyyy in en-GB, so the result relies on the current culture
                            // formatting dates in that order.
                            DateTime tmplined = DateTime.ParseExact(Convert.ToString(dtTransaction.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                            // A date outside the company's start and end dates stops here, and
                            // because dttrstor was already updated, the same date is not checked
                            // again until it changes.
                            if ((tmplined < Convert.ToDateTime(CurrentCompany.Startdate)) || (tmplined > Convert.ToDateTime(CurrentCompany.Enddate)))
                            {
                                MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtTransaction);
                                return;
                            }
                        }
                        IsLoading = true;
                        mClient.getTransactionDetailsCompleted += new EventHandler<getTransactionDetailsCompletedEventArgs>(mClient_getTransactionDetailsCompleted);
                        // The counter i is passed as the call's user state and then incremented,
                        // so each request carries a distinct value.
                        mClient.getTransactionDetailsAsync(dtTransaction.DateTime, OptionType, i);
                        i++;
                    }
                }
            }
            #endregion
        }

        void mClient_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            mClient.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(mClient_getSettlementmasterCompleted);
            IsLoading = false;
            List<getSettlementMaster> lstSettleMaster = new List<getSettlementMaster>();
            List<ListContainer> lstContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstContainer))
            {
                // Only container index 1 is used; it is deserialized into the benoperation
                // settings, and AssignSetting then applies them.
                if (lstContainer[1].ListItem != null && lstContainer[1].ListItem.Length > 0)
                {
                    _benoperation = ServerSerialization.Client.Deserialize(lstContainer[1].ListItem) as benoperation;
                    AssignSetting();
                }
            }
        }

        private void chkIncomplete_Checked(object sender, RoutedEventArgs e)
        {
            // incomplitechk records the check box state as 1 or 0 for the other code of the
            // partial class.
            incomplitechk = 1;
            if (_DematRe != null && _DematRe.Count > 0)
            {
                // Only rows whose TotalFlag is "N" are shown, while _DematRe keeps the full list
                // so that unchecking can restore it.
                List<DematSharesSC> ldematsharessc = _DematRe.Where(x => x.TotalFlag == "N").ToList<DematSharesSC>();
                grdTrnBook.RefreshData();
                grdTrnBook.ItemsSource = ldematsharessc;
            }
        }

        private void chkIncomplete_Unchecked(object sender, RoutedEventArgs e)
        {
            incomplitechk = 0;
            if (_DematRe != null && _DematRe.Count > 0)
            {
                grdTrnBook.RefreshData();
                grdTrnBook.ItemsSource = _DematRe;
            }              
        }

        private void chkIgnoreDt_Checked(object sender, RoutedEventArgs e)
        {
            // For brMarginPled2886 both date pickers stay enabled while dates are ignored; every
            // other option disables them.
            if (!OptionType.Equals("brMarginPled2886"))
            { dtTransaction.IsEnabled = false; dtToTransaction.IsEnabled = false; }
        }

        private void chkIgnoreDt_Unchecked(object sender, RoutedEventArgs e)
        {
            if (!OptionType.Equals("brMarginPled2886"))
            { dtTransaction.IsEnabled = true; dtToTransaction.IsEnabled = true; }
        }

        #endregion


    }

}
