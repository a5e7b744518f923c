/*
 * Validates the Bonus Allocation screen's inputs and starts the server work behind its Refresh and
 * Save actions for the corporate-action option held in tcOption. RefreshClick checks the
 * transaction, upto, entry, POA and pool dates and the exchange/booktype choice. It then either
 * calls a DayToDay service asynchronously (de-merger, lock state or bonus detail) or serializes,
 * compresses and uploads the imported Liquid Bees list. SaveClick checks option-specific fields,
 * asks for confirmation and uploads the chosen _Maincllist rows as a compressed file. Both methods
 * lock the controls and set IsLoading before handing off to this class's completion and upload
 * handlers, and each catch block logs the exception and unlocks the screen.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Model;
using System.Collections.ObjectModel;
using System.Windows.Threading;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.Core;
using System.Diagnostics;
using System.Globalization;
using DevExpress.Xpf.Controls;
using AppControls;
namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    /// <summary>
    /// Interaction logic for BonusAllocation.xaml
    /// </summary>
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        #region Method Section

        /// <summary>
        /// Runs the shared date and exchange checks, then takes one of three paths by tcOption.
        /// De-merger (1560) calls getScripDemergerAsync, Liquid Bees (2519) uploads the imported
        /// list, and every other option goes through the bonus checks to getLockstateAsync or
        /// getdetforBonusallocAsync. A failed check shows a message focused on the offending
        /// control and returns before any control is disabled.
        /// </summary>
        private void RefreshClick()
        {
            try
            {
                // Rejects a transaction date before LDStartDate or after LDEndDate; both limits
                // are inclusive, so a date equal to either one passes.
                if (DateTime.Compare(LDStartDate, dtTransactionDate.DateTime) > 0 || DateTime.Compare(dtTransactionDate.DateTime, LDEndDate) > 0)
                {
                    MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTransactionDate);
                    return;
                }

                // The company's global range strings are parsed day-first with en-GB culture. The
                // non-short-circuit | evaluates both parses even when the first comparison is
                // already true, so an unparsable end string throws into the catch block either
                // way.
                if (dtxtDate.DateTime.Date < DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")) | dtxtDate.DateTime.Date > DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                {
                    MessageHelper.Show("Upto date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtxtDate);
                    return;
                }


                // Only the 1306 option checks dtEntryDate; 1308 and 1560 check the separate
                // dtxtEntryDate control below, against the same inclusive range.
                if (tcOption.Equals("brCorporateB1306"))
                {
                    if (DateTime.Compare(LDStartDate, dtEntryDate.DateTime) > 0)
                    {
                        MessageHelper.Show("Entry date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtEntryDate);
                        return;
                    }
                    if (DateTime.Compare(dtEntryDate.DateTime, LDEndDate) > 0)
                    {
                        MessageHelper.Show("Entry date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtEntryDate);
                        return;
                    }
                }
                if (tcOption.Equals("brCorporateB1308") || tcOption.Equals("brCorporateB1560"))
                {
                    if (DateTime.Compare(LDStartDate, dtxtEntryDate.DateTime) > 0)
                    {
                        MessageHelper.Show("Entry date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtxtEntryDate);
                        return;
                    }
                    if (DateTime.Compare(dtxtEntryDate.DateTime, LDEndDate) > 0)
                    {
                        MessageHelper.Show("Entry date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtxtEntryDate);
                        return;
                    }
                }


                // Both the display text and the selected item must be non-blank, because
                // SelectedItem is later cast to getSettlementMaster for EXCHCODE, GROUPCODE and
                // VALLAN on every service path.
                if (string.IsNullOrWhiteSpace(cboExchangeBooktype.DisplayText.ToString()))
                {
                    MessageHelper.Show("Exchange / Booktype can not be left empty", "Exchange / Booktype Problem", cboExchangeBooktype);
                    return;
                }
                if (string.IsNullOrWhiteSpace(cboExchangeBooktype.SelectedItem.ToString()))
                {
                    MessageHelper.Show("Exchange / Booktype can not be left empty", "Exchange / Booktype Problem", cboExchangeBooktype);
                    return;
                }


                DateTime ldtbhavdate;
                // The bhav date is taken from the upto-date box after Helper.year4Dig and parsed
                // day-first; the bonus-detail path may replace it with the POA date.
                ldtbhavdate = DateTime.ParseExact(Helper.year4Dig(dtxtDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // The completion handlers attached below are added to the client object assigned
                // here.
                loData = ServiceFactory.CreateDayToDayClient();

                bool State;
                List<BonusallocationSC> TotalResult;
                if (tcOption.Equals("brCorporateB1560"))
                {
                    // A null (indeterminate) main-company-close check counts as false.
                    State = nchkMainCompClose.IsChecked == true;
                    // CommitEditing pushes a value still being typed into its row before
                    // CheckValidation inspects the focused row and loScripData is copied; if
                    // CheckValidation returns false, nothing further runs in this branch.
                    grVwDpDetails.CommitEditing();
                    if (CheckValidation(grVwDpDetails.FocusedRowHandle))
                    {

                        // Snapshot of loScripData; an empty list stops with a message before any
                        // control is locked.
                        TotalResult = (from p in loScripData select p).ToList();
                        if (TotalResult.Count.Equals(0))
                        {
                            MessageHelper.Show("Scrip De-Merger Information has not been entered", "Shares Problem", grConDpDetails);
                            return;
                        }

                        Model.getSettlementMaster SettlementMaster;
                        SettlementMaster = cboExchangeBooktype.SelectedItem as Model.getSettlementMaster;

                        // The screen is locked and IsLoading set before the call, and the
                        // completion handler is subscribed before the async call starts so its
                        // result is not missed.
                        IsLoading = true;
                        EnableDisableControl(false);
                        EnableDisablebuttons(false, false, false, true, false);

                        loData.getScripDemergerCompleted += new EventHandler<FenraTo.DayToDayProxy.getScripDemergerCompletedEventArgs>(loData_getScripDemergerCompleted);
                        // The POA checkboxes are compared with true, so a null state is sent as
                        // false.
                        loData.getScripDemergerAsync(TotalResult, leScrip.DisplayText, SettlementMaster.EXCHCODE, SettlementMaster.GROUPCODE, SettlementMaster.VALLAN, ldtbhavdate, State, (chkPOAstock.IsChecked == true ? true : false), (chkonlyPOAstock.IsChecked == true ? true : false));
                    }
                }
                else if (tcOption.Equals("brCorporateB2519"))
                {
                    // Null and empty imports give the same prompt; at least one imported row is
                    // required.
                    if (_ImportLiqScrip == null)
                    {
                        MessageHelper.Show("Import Beneficiary Position file ", "Liquid Bees", grConScrip);
                        return;
                    }
                    else if (_ImportLiqScrip.Count == 0)
                    {
                        MessageHelper.Show("Import Beneficiary Position file ", "Liquid Bees", grConScrip);
                        return;
                    }
                    EnableDisableControl(false);
                    EnableDisablebuttons(false, false, false, false, false);
                    IsLoading = true;
                    // tcXmlfile is class state passed as the upload name; SaveClick sets it to
                    // Bonusallocation.zip instead.
                    tcXmlfile = "Liquidbees.zip";
                    // After the checks above this test always holds.
                    if (_ImportLiqScrip.Count > 0)
                    {
                        // The list is serialized, compressed and given to a new Uploader; both
                        // events are wired before StartUpload so an early error or completion
                        // reaches the handlers.
                        var _dataBytes = ServerSerialization.Client.Serialize(_ImportLiqScrip);
                        var _importCompressedBytes = DeCompressor.GetCompressedByteArray(_dataBytes);

                        objUploader = new Uploader(tcXmlfile, _importCompressedBytes);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
                else
                {
                    // Only beneficiary IDs with NTOTALSHARES above zero are sent; IDs holding 100,
                    // 0 and 25 shares give a two-row loholding.
                    List<BonusallocationSC> loholding = (from p in _Benidlist
                                                  where p.NTOTALSHARES > 0
                                                  select p).ToList();
                         
                    // With neither only-POA nor only-pool checked, an empty loholding is accepted
                    // only when a scrip file was imported (lbScripimport) and the file format is
                    // BSE Site; each other case shows its own message. With either checked, the
                    // holdings check is skipped and the POA date is checked instead.
                    if (chkonlyPOAstock.IsChecked == false && chkonlyPool.IsChecked == false)
                    {
                        if (loholding.Count.Equals(0))
                        {
                            if (!lbScripimport)
                            {
                                MessageHelper.Show("Total Amount of Bonus Shares Received has not been entered in any ID", "Shares Problem", grConDpDetails);
                                return;
                            }
                            if (cboFileformat.Text != "BSE Site")
                            {
                                MessageHelper.Show("Total Amount of Bonus Shares Received has not been entered in any ID, Please Import Holding details file ", "Shares Problem", grConDpDetails);
                                return;
                            }
                        }
                    }
                    else
                    {
                        // The POA date uses the same inclusive LDStartDate to LDEndDate range as
                        // the transaction date.
                        if (DateTime.Compare(LDStartDate, dtPOADate.DateTime) > 0)
                        {
                            MessageHelper.Show("POA date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtPOADate);
                            return;
                        }
                        if (DateTime.Compare(dtPOADate.DateTime, LDEndDate) > 0)
                        {
                            MessageHelper.Show("POA date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtPOADate);
                            return;
                        }


                    }


                   

                    // Pool A/c dates are required only when chkPoolac is checked. Both must be
                    // filled, the start may not be after today or after the end, and a false
                    // result from Helper.DateCheck against the company Startdate/Enddate returns
                    // without a message of this method's own.
                    if (chkPoolac.IsChecked == true)
                    {
                        if (dtStartDate.DisplayText == "")
                        {
                            MessageHelper.Show("Start date for Pool A/c can not be left Empty", "Date problem", dtStartDate);
                            return;
                        }
                        if (dtEndDate.DisplayText == "")
                        {
                            MessageHelper.Show("End date for Pool A/c can not be left Empty", "Date problem", dtEndDate);
                            return;
                        }
                        // TimeSpan.Days keeps whole days only, so a start date less than 24 hours
                        // ahead of now gives 0 and passes, while one two days ahead gives 2 and is
                        // refused.
                        if (((DateTime)dtStartDate.DateTime - DateTime.Now).Days > 0)
                        {
                            MessageHelper.Show("Start date for Pool A/c can not be greater than Today's date", "Date problem", dtStartDate);
                            return;
                        }
                        // Equal start and end dates compare as 0 and pass.
                        int ldate = DateTime.Compare(dtStartDate.DateTime, dtEndDate.DateTime);
                        if (ldate > 0)
                        {
                            MessageHelper.Show("Start date for Pool A/c has to be Less than End Date", "Date problem", dtStartDate);
                            return;
                        }
                        if (!Helper.DateCheck(dtStartDate, dtEndDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                            return;
                    }

                    if (chkAllocatebyQty.IsChecked == true)
                    {
                        if (string.IsNullOrWhiteSpace(ntxtBonusRate.Text) || Convert.ToDouble(ntxtBonusRate.Text) <= 0)
                        {
                            MessageHelper.Show("Bonus Rate cannot be Less than or Equal to Zero", "Ratio Problem", ntxtBonusRate);
                            return;
                        }


                        Model.getSettlementMaster SettlementMaster;
                        SettlementMaster = cboExchangeBooktype.SelectedItem as Model.getSettlementMaster;
                        IsLoading = true;
                        EnableDisableControl(false);
                        EnableDisablebuttons(false, false, false, true, false);
                        // loData is assigned a new client again, so the lock-state handler
                        // attaches to this newer instance.
                        loData = ServiceFactory.CreateDayToDayClient();
                        DateTime Getbhavdate;
                        // Repeats the parse of ldtbhavdate from the same text; the POA-date
                        // override of the other branch does not apply here.
                        Getbhavdate = DateTime.ParseExact(Helper.year4Dig(dtxtDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        loData.getLockstateCompleted += new EventHandler<FenraTo.DayToDayProxy.getLockstateCompletedEventArgs>(loData_getLockstateCompleted);
                        loData.getLockstateAsync(Getbhavdate);
                       

                    }
                    else
                    {
                        // Without an imported scrip file both ratio parts must be positive Int16
                        // values; Convert.ToInt16 throws on non-numeric text or values outside
                        // -32768 to 32767, ending in the catch block. _ImportScripcode is then
                        // reset to an empty list so no earlier import is sent.
                        if (!lbScripimport)
                        {
                            if (string.IsNullOrWhiteSpace(ntxtBonusRatio.Text) || Convert.ToInt16(ntxtBonusRatio.Text) <= 0)
                            {
                                MessageHelper.Show("Start Ratio cannot be Less than or Equal to Zero", "Ratio Problem", ntxtBonusRatio);
                                return;
                            }
                            if (string.IsNullOrWhiteSpace(ntxtBonusRatio2.Text) || Convert.ToInt16(ntxtBonusRatio2.Text) <= 0)
                            {
                                MessageHelper.Show("End Ratio cannot be Less than or Equal to Zero", "Ratio Problem", ntxtBonusRatio2);
                                return;
                            }
                            _ImportScripcode = new List<ScripDataSC>();
                        }



                        Model.getSettlementMaster SettlementMaster;
                        SettlementMaster = cboExchangeBooktype.SelectedItem as Model.getSettlementMaster;
                        IsLoading = true;
                        EnableDisableControl(false);
                        EnableDisablebuttons(false, false, false, true, false);
                        // Pool dates default to now and are read from the boxes only when
                        // chkPoolac is checked; the pool flag goes with them as 1 or 0.
                        DateTime dtPoolfrom = DateTime.Now;
                        DateTime dtPoolTo = DateTime.Now;
                        if (chkPoolac.IsChecked == true)
                        {
                            dtPoolfrom = DateTime.ParseExact(Helper.year4Dig(dtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            dtPoolTo = DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        }
                        // With only-POA stock checked, the POA date replaces the upto date as the
                        // bhav date sent to the service.
                        if (chkonlyPOAstock.IsChecked == true)
                        {
                            ldtbhavdate = DateTime.ParseExact(Helper.year4Dig(dtPOADate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        }

                        // The file format code is 2 when cboFileformat shows "BSE Site", otherwise
                        // 1.
                        int fileformat;
                        fileformat = 1;
                        if (cboFileformat.Text=="BSE Site")
                        {
                            fileformat = 2;
                        }
                        // The handler is subscribed before the call. nchkAvoidfrac goes through
                        // Convert.ToInt32 of a boxed bool?, so true gives 1 and false or null
                        // gives 0.
                        loData.getdetforBonusallocCompleted += new EventHandler<FenraTo.DayToDayProxy.getdetforBonusallocCompletedEventArgs>(loData_getdetforBonusallocCompleted);
                        // The ratios are read again even when lbScripimport skipped their
                        // validation; a blank ratio box is sent as 0.
                        loData.getdetforBonusallocAsync(loholding, SettlementMaster.EXCHCODE, SettlementMaster.GROUPCODE, SettlementMaster.VALLAN, leScrip.DisplayText, bllBase.IntShort(ntxtBonusRatio.Text), bllBase.IntShort(ntxtBonusRatio2.Text), ldtbhavdate, Convert.ToInt32(nchkAvoidfrac.IsChecked), tcOption, chkAllocatebyQty.IsChecked == true, chkPOAstock.IsChecked == true, (chkPoolac.IsChecked == true ? 1 : 0), dtPoolfrom, dtPoolTo, _ImportScripcode, (chkonlyPOAstock.IsChecked??false ? true:false),fileformat,chkonlyPool.IsChecked??false);
                    }
                }

            }
            catch (Exception exp)
            {
                // Any exception from parsing, conversion or service setup is logged with the
                // method name, and the screen is unlocked so the user can correct input and
                // refresh again.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                EnableDisableControl(true);
                EnableDisablebuttons(true, false, false, true, true);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Validates the allocation for the current tcOption, confirms with the user, then
        /// serializes the chosen _Maincllist rows and uploads them as Bonusallocation.zip;
        /// de-merger sends two compressed lists instead, and only de-merger fills loholding.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                string lcCompany=string.Empty;
                List<BonusallocationSC> loholding = new List<BonusallocationSC>();

                // lcCompany becomes the confirmation box caption; an option not listed leaves it
                // empty.
                if (tcOption.Equals("brCorporateB1306"))
                {
                    lcCompany = "Bonus Shares Allocation";
                }
                else if (tcOption.Equals("brCorporateB1308"))
                {
                    lcCompany = "Rights Shares Allocation";
                }
                else if (tcOption.Equals("brCorporateB1310"))
                {
                    lcCompany = "Holding Split Details";
                }
                else if (tcOption.Equals("brCorporateB1560"))
                {
                    lcCompany = "Company De-Merger";
                    // De-merger rows come from the grid's ItemsSource cast to
                    // ObservableCollection<BonusallocationSC>. Their NValuationper values must sum
                    // to exactly 100: 60 + 40 passes, 60 + 30 stops with a message.
                    loholding = (grConDpDetails.ItemsSource as ObservableCollection<BonusallocationSC>).ToList();
                    double ncScrip = (from p in loholding select Convert.ToDouble(p.NValuationper)).Sum();
                    if (!ncScrip.Equals(100))
                    {
                        MessageHelper.Show("Total Valuation % must be 100", "Validation", grConDpDetails);
                        return;
                    }


                }
                else if (tcOption.Equals("brCorporateB2519"))
                {
                    lcCompany = " Liquid Bees ";
                    // lbLiquidsave is set before the confirmation prompt and is not reset in this
                    // method.
                    lbLiquidsave = true;
                }

                // Rights (1308) needs a rights rate that is neither blank nor the text "0"; the
                // box is enabled so the user can type one.
                if (tcOption.Equals("brCorporateB1308") == true && (ntxtRightsRate.Text == "0" || string.IsNullOrWhiteSpace(ntxtRightsRate.Text)))
                {
                    ntxtRightsRate.IsEnabled = true;
                    MessageHelper.Show("Rights Rate cannot be Equal to Zero or Blank ", "Rights Ratio Problem", ntxtRightsRate);
                    return;
                }


                if (tcOption.Equals("brCorporateB1310"))
                {
                    // Split (1310) needs both the new scrip code and its ISIN code.
                    if (string.IsNullOrWhiteSpace(ctxtNewScripCode.Text)||  string.IsNullOrWhiteSpace(ctxtSecurityISINCOde.Text))
                    {
                        MessageHelper.Show("New scrip code and ISIN code can not be Blank ", "Split Shares Problem", ctxtNewScripCode);
                        return;
                    }
                }
                
                List<BonusallocationSC> loBonusAll =new List<BonusallocationSC>();
                
                if (tcOption.Equals("brCorporateB1306"))
                { 
                    // For bonus (1306), any POA-MTF row requires the funded-stock checkbox and a
                    // loaded funded-stock exchange list; only ItemsSource is tested, not a
                    // selection.
                    loBonusAll =(from p in _Maincllist where p.CALLOCATIONFOR.Equals("POA-MTF") select p).ToList();
                    if (loBonusAll.Count>0) 
                    {
                        if (chkFundedStock.IsChecked == false)
                        {
                            MessageHelper.Show("Funded Stock is not selected for Allocation for POA-MTF", "Split Shares Problem", chkFundedStock);
                            return;
                        }
                        if (cboExchangeBooktypeFudedestock.ItemsSource == null)
                        {
                            MessageHelper.Show("Funded Stock Exchange details can not be Blank for Allocation for POA-MTF", "Split Shares Problem", cboExchangeBooktypeFudedestock);
                            return;
                        }
                    }
                }
                

                // Work goes on only when the result is Yes; loBonusAll is then replaced with a new
                // list, so the POA-MTF rows filtered above are not reused.
                ErrorWindow.Result m = MessageHelper.Show("Do you want to Save the Details? ", lcCompany, MsgBoxBtnType.OKCancel);

                if (m == ErrorWindow.Result.Yes)
                {
                    List<Model.ListContainer> ListSC = new List<ListContainer>();
                    loBonusAll = new List<BonusallocationSC>();

                    // With no ItemsSource on grConBonusAllocated, nothing is saved and no message
                    // is shown.
                    if (grConBonusAllocated.ItemsSource != null)
                    {
                        EnableDisableControl(false);
                        EnableDisablebuttons(false, false, false, false, false);
                        IsLoading = true;
                        // Every save path uploads under this name, whatever tcOption is.
                        tcXmlfile = "Bonusallocation.zip";

                        if (tcOption.Equals("brCorporateB1306")
                         || tcOption.Equals("brCorporateB1308")
                         || tcOption.Equals("brCorporateB1310"))
                        {
                            // Split with both POA options checked saves rows with NBUYQUANTITY
                            // above zero; otherwise only rows with CALLOC "Y" and allocated shares
                            // above zero are kept, so a row marked Y with 0 shares is dropped.
                            if (tcOption=="brCorporateB1310" && chkPOAstock.IsChecked ==true && chkonlyPOAstock.IsChecked == true)
                                loBonusAll = (from p in _Maincllist where p.NBUYQUANTITY >0 select p).ToList();
                            else
                            loBonusAll = (from p in _Maincllist where (p.CALLOC.Equals("Y") && p.NCLALLOCATEDSHARES > 0) == true select p).ToList();

                        }
                        else if (tcOption.Equals("brCorporateB1560"))
                        {
                            // De-merger keeps rows with allocated shares above zero and packs
                            // them, then the valuation rows from the grid, each compressed into
                            // its own ListContainer; ListSC is what gets serialized below.
                            loBonusAll = (from p in _Maincllist where (p.NCLALLOCATEDSHARES > 0) == true select p).ToList();

                            ListSC.Add(new Model.ListContainer()
                            {
                                ListItem = DeCompressor.ExecuteCompressInByte(loBonusAll)
                            });
                            ListSC.Add(new Model.ListContainer()
                            {
                                ListItem = DeCompressor.ExecuteCompressInByte(loholding)
                            });
                        }
                        else
                        {
                            // Any other option, Liquid Bees included, sends every _Maincllist row
                            // unfiltered.
                            loBonusAll = (from p in _Maincllist select p).ToList();
                        }

                        // The upload starts only when at least one row was selected.
                        if (loBonusAll.Count > 0)
                        {
                            byte[] _dataBytes = null;
                            if (tcOption.Equals("brCorporateB1560"))
                            {
                                _dataBytes = ServerSerialization.Client.Serialize(ListSC);
                            }
                            else
                            {
                                _dataBytes = ServerSerialization.Client.Serialize(loBonusAll);
                            }
                            // For de-merger this compresses the already compressed ListContainer
                            // items a second time as part of the whole payload.
                            var _importCompressedBytes = DeCompressor.GetCompressedByteArray(_dataBytes);

                            objUploader = new Uploader(tcXmlfile, _importCompressedBytes);
                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }

                    }
                }
            }
            catch (Exception exp)
            {
                // Errors are logged and the screen is unlocked, with a different button set from
                // the one RefreshClick's catch block restores.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(true);
                EnableDisablebuttons(false, true, true, true, false);
            }
        }
        #endregion
    }
}
