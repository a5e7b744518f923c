/*
 * Reads the bonus-allocation inputs from the screen and starts asynchronous service requests with
 * them. The inputs are the office account in ctxtOfficeAccount.Tag, a scrip taken from the focused
 * grVwScrip row or the leScrip lookup, the dates, and an "EXCHANGE-BOOK_TYPE" code. Requests made
 * through loData return through that object's completion events. The two FetchHeaderFromDBXML
 * requests use a fresh DayToDayServicesClient and fill grConBonusAllocated in their own handler. A
 * NotificationWindow opens before each request and is closed by a failed check or by the request's
 * handler. These methods share gstrConnectionPath and gcApplicationName.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;

using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Core.FilteringUI;
using System.ServiceModel;
using FenraTo.DayToDayProxy;

using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Grid.Printing;
using FenraTo.MainReportProxy;
using System.Xml.Linq;

#endregion NameSpaces
namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    public partial class BonusAllocation
    {
        #region Private Functions

        /// <summary>
        /// Requests the depository details for the focused scrip. It passes the rights rate, the
        /// entry date and the office account, converted to Int64, to the loData service.
        /// </summary>
        private void PopulateDPIDDetails()
        {

            // With no focused scrip row there is no scrip code to send, so nothing is requested.
            if (grVwScrip.FocusedRowHandle < 0)
            {
                return;
            }

            // Joins the row's exchange and book type with a dash, so "X" and "Y" give "X-Y". If
            // both cells are empty, the code is just "-".
            string lcScripExchCode = System.Convert.ToString(grVwScrip.GetFocusedRowCellValue("EXCHANGE") + "-" + System.Convert.ToString(grVwScrip.GetFocusedRowCellValue("BOOK_TYPE")));

            NotificationWindow loWindow = new NotificationWindow("Sending Request...");
            loWindow.Show();
            var tcScripCode = Convert.ToString(grVwScrip.GetFocusedRowCellValue("CSCRIPCODE")); // CSCRIPCODE
            loData.getdetforBonusallocAsync(ntxtRightsRate.EditValue, tcScripCode, dtxtEntryDate.EditValue, Convert.ToInt64(ctxtOfficeAccount.Tag), lcScripExchCode,gstrConnectionPath);

        }

        /// <summary>
        /// Chooses between the POA stock request and the transfer request, depending on the
        /// POA-stock check box. Either request is given the open notification window, so it can
        /// close the window when it completes.
        /// </summary>
        private void PopulatePOAStKDetails()
        {

            string lcScripExchCode = System.Convert.ToString(grVwScrip.GetFocusedRowCellValue("EXCHANGE") + "-" + System.Convert.ToString(grVwScrip.GetFocusedRowCellValue("BOOK_TYPE")));

            NotificationWindow loWindow = new NotificationWindow("Sending Request...");
            loWindow.Show();
            int lnOfficeAccount = 0;
            // An office account is required. Without one, the user is warned and the already shown
            // window is closed before returning.
            if (ctxtOfficeAccount.Tag != null)
            {
                lnOfficeAccount = Convert.ToInt32(ctxtOfficeAccount.Tag);
            }
            else
            {
                MessageBox.Show("Please Select the Office Account!", gcApplicationName, MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning);
                loWindow.Close();
                return;
            }
            string lstrScrip = string.Empty;
            // With the POA-stock option on, the scrip comes from the focused grid row. With it
            // off, it comes from the scrip lookup, and an empty lookup stops the request with a
            // warning.
            if (chkonlyPOAstock.IsChecked == true)
            {

                if (grVwScrip.FocusedRowHandle < 0)
                {
                    loWindow.Close(); return;
                }
                lstrScrip = Convert.ToString(grVwScrip.GetFocusedRowCellValue("CSCRIPCODE"));
            }
            else
            {
                if (leScrip.EditValue != null)
                {
                    lstrScrip = Convert.ToString(leScrip.EditValue);
                }
                else
                {
                    MessageBox.Show("Please Select the Scrip!", gcApplicationName, MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning);
                    loWindow.Close(); return;
                }
            }
            // The branch is chosen by reading the same check box through EditValue. Both branches
            // send the POA date as the start date.
            if (Convert.ToBoolean(chkonlyPOAstock.EditValue) == true)
            {
                GetPOAStockDetails(lstrScrip, dtPOADate.EditValue, lnOfficeAccount, lcScripExchCode, gstrConnectionPath, loWindow);
                }
                else
                {
                    GetTransferBonusAllocationDetailsNew(lstrScrip, dtPOADate.EditValue, lnOfficeAccount, lcScripExchCode, gstrConnectionPath, loWindow);
                }
            }

        /// <summary>
        /// Works like the POA stock method, but is driven by the pool check boxes. It also picks
        /// which scrip column and which date range to send.
        /// </summary>
        private void PopulatePOAPoolDetails()
        {

            string lcScripExchCode = System.Convert.ToString(grVwScrip.GetFocusedRowCellValue("EXCHANGE") + "-" + System.Convert.ToString(grVwScrip.GetFocusedRowCellValue("BOOK_TYPE")));

            NotificationWindow loWindow = new NotificationWindow("Sending Request...");
            loWindow.Show();
            int lnOfficeAccount = 0;
            if (ctxtOfficeAccount.Tag != null)
            {
                lnOfficeAccount = Convert.ToInt32(ctxtOfficeAccount.Tag);
            }
            else
            {
                MessageBox.Show("Please Select the Office Account!", gcApplicationName, MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning);
                loWindow.Close(); return;
            }
            string lstrScrip = string.Empty;
            if (chkonlyPool.IsChecked == true)
            {

                if (grVwScrip.FocusedRowHandle < 0)
                {
                    loWindow.Close(); return;
                }
                // When the pool account is ticked, the focused row's CSCRIPCODE is sent. Otherwise
                // its SCRIPCODE_NEW is sent.
                if (Convert.ToBoolean(chkPoolac.EditValue) == true)
                {
                    lstrScrip = Convert.ToString(grVwScrip.GetFocusedRowCellValue("CSCRIPCODE"));
                }
                else
                {
                    lstrScrip = Convert.ToString(grVwScrip.GetFocusedRowCellValue("SCRIPCODE_NEW"));
                }
            }
            else
            {
                if (leScrip.EditValue != null)
                {
                    lstrScrip = Convert.ToString(leScrip.EditValue);
                }
                else
                {
                    MessageBox.Show("Please Select the Scrip!", gcApplicationName, MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning);
                    loWindow.Close(); return;
                }
            }
            // A request is sent only when the pool option is on. The pool account goes to the POA
            // stock request with the entry date; otherwise the pooled transfer request gets the
            // start and end dates.
            if (Convert.ToBoolean(chkonlyPool.EditValue) == true)
            {
                if (Convert.ToBoolean(chkPoolac.EditValue) == true)
                {
                    GetPOAStockDetails(lstrScrip, dtEntryDate.EditValue, lnOfficeAccount, lcScripExchCode, gstrConnectionPath, loWindow);
                }
                else
                {
                    GetPOAPooledTransferBonusAllocationDetailsNew(lstrScrip, dtStartDate.EditValue, dtEndDate.EditValue, lnOfficeAccount, lcScripExchCode, gstrConnectionPath, loWindow);
                }


            }
        }

        #region GetTransferBonusAllocationDetailsNew
        /// <summary>
        /// Asks the service to run the report query "RPT_ASSET_SRCH_1" with a parameter XML. It
        /// fills grConBonusAllocated with the sorted result.
        /// </summary>
        private void GetTransferBonusAllocationDetailsNew(string tcScrip, object tdStartDate, int tnOffice, string tcScripExchCode, string tcConnectionString, NotificationWindow tWindow)
        {
           
            try
            {
            WCFClient loclient = new WCFClient();


            // Each parameter becomes a child element of Root. Empty strings give elements with no
            // text, and the boolean is written as "true". A null start date gives an empty DYSTART
            // element, because XElement ignores null content.
            XElement loRequestXml = new XElement("Root",
                                                       new XElement("MOFFICEACCOUNT", tnOffice),
                                                       new XElement("CSCRIPCODE", tcScrip),
                                                       new XElement("CSCRIPEXCHCODE", tcScripExchCode),
                                                       new XElement("mStdDate", DateTime.Now.Date),
                                                        new XElement("CENTEREDON", string.Empty),        
                                                        new XElement("PURPOSE", string.Empty),
                                                         new XElement("DYSTART", tdStartDate),
                                                         new XElement("CCUSTODIANCODE", string.Empty),
                                                          new XElement("CTRANSACTIONTYPE", string.Empty) ,
                                                         new XElement("LDISPRINT", true)
                                                        );

            
            // A new client is made for each call, so the handler added below runs only for this
            // one request.
            var client = new DayToDayProxy.DayToDayServicesClient(Utility.GetEndpointAddress());
            // The handler runs after this method has returned. Exceptions raised inside it are
            // therefore not caught by the surrounding try.
            client.FetchHeaderFromDBXMLCompleted += (s, args) =>
            {
                tWindow.Close();
                if (args.Error != null) { MessageBox.Show(args.Error.Message); return; }
                else
                {
                    // The grid is first emptied inside a data update, and only then given the new
                    // rows. The sorted result is a copy of the returned table.
                    grConBonusAllocated.BeginDataUpdate();
                    grConBonusAllocated.ItemsSource = new object[] { };
                    grConBonusAllocated.EndDataUpdate();             
                    grConBonusAllocated.ItemsSource = FnSortBonusTransAllocDetails(args.Result.Copy());
                    // Clearing the grid's sort keeps the order produced by
                    // FnSortBonusTransAllocDetails.
                    grConBonusAllocated.SortInfo.Clear();
                }
                tWindow.Close();
            };
            // The connection path sent here is gstrConnectionPath.
            client.FetchHeaderFromDBXMLAsync(loRequestXml.ToString(), "", "RPT_ASSET_SRCH_1", gstrConnectionPath);


            }
            catch (Exception ex) { MessageBox.Show(ex.Message); }

        }
        #endregion GetTransferBonusAllocationDetailsNew

        #region GetPOAPooledTransferBonusAllocationDetailsNew
        /// <summary>
        /// Same flow as the transfer request, but runs "RPT_ASSET_POOL_SRCH_3". It also sends an
        /// end date, DYEND, next to DYSTART.
        /// </summary>
        private void GetPOAPooledTransferBonusAllocationDetailsNew(string tcScrip, object tdStartDate, object tdEndDate, int tnOffice, string tcScripExchCode, string tcConnectionString, NotificationWindow tWindow)
        {

            try
            {
                WCFClient loclient = new WCFClient();


                XElement loRequestXml = new XElement("Root",
                                                           new XElement("MOFFICEACCOUNT", tnOffice),
                                                           new XElement("CSCRIPCODE", tcScrip),
                                                           new XElement("CSCRIPEXCHCODE", tcScripExchCode),
                                                           new XElement("mStdDate", DateTime.Now.Date),
                                                            new XElement("CENTEREDON", string.Empty),
                                                            new XElement("PURPOSE", string.Empty),                                                      
                                                            new XElement("CCUSTODIANCODE", string.Empty),
                                                              new XElement("DYSTART", tdStartDate),
                                                            new XElement("DYEND", tdEndDate),
                                                              new XElement("CTRANSACTIONTYPE", string.Empty),
                                                            new XElement("LDISPRINT", true)
                                                            );


                var client = new DayToDayProxy.DayToDayServicesClient(Utility.GetEndpointAddress());
                client.FetchHeaderFromDBXMLCompleted += (s, args) =>
                {
                    tWindow.Close();
                    if (args.Error != null) { MessageBox.Show(args.Error.Message); return; }
                    else
                    {
                        grConBonusAllocated.BeginDataUpdate();
                        grConBonusAllocated.ItemsSource = new object[] { };
                        grConBonusAllocated.EndDataUpdate();
                         grConBonusAllocated.ItemsSource = FnSortBonusTransAllocDetails(args.Result.Copy());
                        grConBonusAllocated.SortInfo.Clear();
                    }
                    tWindow.Close();
                };
                client.FetchHeaderFromDBXMLAsync(loRequestXml.ToString(), "", "RPT_ASSET_POOL_SRCH_3", gstrConnectionPath);


            }
            catch (Exception ex) { MessageBox.Show(ex.Message); }

        }
        #endregion GetPOAPooledTransferBonusAllocationDetailsNew

        private void grVwScrip_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
        }



        /// <summary>
        /// Asks for the ISIN of the given scrip at the transaction date for the chosen office
        /// account.
        /// </summary>
        private void FnRetriveISINCode(string lcScripCode)
        {

            // The Tag must hold a boxed int. A numeric value of another type, such as a long or a
            // string, fails this test and shows the message instead.
            if (ctxtOfficeAccount.Tag != null && ctxtOfficeAccount.Tag is int)
            {
                Int32 liOffAcc = Convert.ToInt32(ctxtOfficeAccount.Tag);
                NotificationWindow loWindow = new NotificationWindow("Sending Request...");
                loWindow.Show();

                loData.GetISINCodeforBonusallocationAsync(lcScripCode, dtTransactionDate.EditValue, liOffAcc,gstrConnectionPath);
            }
            else
            {
                MessageBox.Show("Choose a Proper Office Account.....", gcApplicationName, MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
                return;
            }
            
        }

        /// <summary>
        /// Requests the master details of the chosen office account. It uses the same boxed-int
        /// test as the ISIN request, but shows no message when the test fails.
        /// </summary>
        private void FnRetriveOfAccNo()
        {
            if (ctxtOfficeAccount.Tag != null && ctxtOfficeAccount.Tag is int)
            {
                Int32 liOffAcc = Convert.ToInt32(ctxtOfficeAccount.Tag);
                NotificationWindow loWindow = new NotificationWindow("Sending Request...");
                loWindow.Show();

                loData.GetMasterdetforBonusallocAsync(liOffAcc, gstrConnectionPath);
            }
        }
        //for funded stock only
        private void Fnpopulateexchang()
        {
            // The funded-stock combo is cleared first. It gets the exchange and book-type list
            // only when that list has at least one item, and otherwise stays empty.
            cboExchangeBooktypeFudedestock.ItemsSource = null;
            if (mCboExchangebookType.Count() > 0)
            {
                cboExchangeBooktypeFudedestock.ItemsSource = mCboExchangebookType;
            }
            
        }
        #region Private datamodel functions

        /// <summary>
        /// Fills the book-type combo from lookup group "0039". Code_Desc is shown and Cons_Data is
        /// kept as the selected value.
        /// </summary>
        private void FnRetriveTranBookType()
        {
            // The old source is cleared before the new list is loaded.
            cboExchangeBooktype.ItemsSource = null;
            StylePanelCollections STPC = new StylePanelCollections();
            IList<LookupDataItem> loBookType = STPC.getBookType("0039");
            cboExchangeBooktype.ItemsSource = loBookType;
            cboExchangeBooktype.DisplayMember = "Code_Desc";
            cboExchangeBooktype.ValueMember = "Cons_Data";
        }
        #endregion
        #endregion
    }
}
