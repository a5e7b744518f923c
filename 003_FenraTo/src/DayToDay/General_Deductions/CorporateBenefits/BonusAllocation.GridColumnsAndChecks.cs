/*
 * Builds the grid column layouts for the bonus allocation screen and handles the asynchronous
 * service replies that drive it. GridColumnnGenerator picks a layout from tcOption, and for
 * brCorporateB1306 and brCorporateB2519 it also fills grConScrip. The lock-state reply starts the
 * detail fetch, and the upload-completed handler uses the uploaded tcXmlfile to start a save or
 * export call chosen by tcOption. Each service call runs on a fresh client in loData, with its
 * completion handler attached before the async call. The handlers share the IsLoading flag and the
 * enable/disable helpers.
 */
namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Reflection;
    using System.Windows;

    using AppControls;
    using FenraTo.LDErrorWriter;
    using Model;
    using FenraTo.DayToDayProxy;
    using System.Globalization;
    public partial class BonusAllocation : BaseControl
    {
        /// <summary>
        /// Each layout is six pipe-delimited strings read in parallel: header, field name,
        /// visibility, width, data type and summary flag. Position n in every string describes
        /// column n, so all six need the same count; the brCorporateB1560 layout has 16 entries in
        /// each. SearchBox.Generate turns the strings into columns on the target grid. After the
        /// layout is built, a few allocation or holding columns are made editable. Any exception is
        /// shown to the user, not written to the error log.
        /// </summary>
        private void GridColumnnGenerator()
        {
            try
            {
                // Clearing first stops columns from an earlier option being left beside the ones
                // Generate adds.
                grConBonusAllocated.Columns.Clear();
                if (tcOption.Equals("brCorporateB1560"))
                {
                    FieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Dp Code |Dp Id|Holding|Allocated Qty.|ISIN Code|Product code|Branch Code|Dealer|Family|Introducer Code|Relationship Code|Allocation for";
                    FieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBENDPCODE|CBENDPID|NHOLDINGQTY|NCLALLOCATEDSHARES|CISINCODE|NPRODUCTCODE|CBRCODE|CDEALER|CFAMILY|NPRODUCTCODE|CRELATIONSHIP|CALLOCATIONFOR";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y";
                    ColumnWidth = "100|200|100|180|110|110|100|100|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|C|C|C|N2|N|C|N|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    // The using block disposes the SearchBox once its columns are generated; the
                    // generateCol field is reassigned for each layout.
                    using (generateCol = new SearchBox())
                    {
                        // Only the brCorporateB1560 layout sets this flag before Generate; the
                        // other layouts leave it at its default.
                        generateCol.setName = false;

                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grConBonusAllocated);
                    }
                }
                else
                {
                    // brCorporateB1306 fills two grids: the allocation grid first, then grConScrip
                    // with a per-scrip layout that includes start and end ratios.
                    if (tcOption.Equals("brCorporateB1306"))
                    {

                        FieldHeader = "Client Code|Client Name|DP Code|DP ID|ISIN Code|Scrip Code|Scrip Name|Product Code|Holding|Shares Allocated|Family|Sub-Family|Dealer|Team Leader|Introducer|Relationship|Allocation for|Upto Date";
                        FieldName = "CCLIENTCODE|CCLIENTNAME|CBENDPCODE|CBENDPID|CISINCODE|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|NHOLDINGQTY|NCLALLOCATEDSHARES|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCER|CRELATIONSHIP|CALLOCATIONFOR|dDivdate";
                        ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|N";
                        ColumnWidth = "100|180|95|110|100|100|100|100|100|100|80|80|80|80|80|80|80|100";
                        DataType = "C|C|C|C|C|C|C|N|N|N|C|C|C|C|C|C|C|D";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                        using (generateCol = new SearchBox())
                        {
                            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grConBonusAllocated);
                        }

                        // FieldHeader and the other strings are reused here, so the first Generate
                        // call must already be finished before they are overwritten.
                        FieldHeader = "ISIN Code|Symbol|Scrip Code|Scrip Name|Start Ratio |End Ratio|Upto Date|Remarks";
                        FieldName = "CISINCODE|CSYMBOL|CSCRIPCODE|CSCRIPNAME|NSTARTRATIO|NENDRATIO|tdValiduptodt|CREMARKS";
                        ColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y";
                        ColumnWidth = "100|150|120|200|110|100|100|300";
                        DataType = "C|C|C|C|N2|N2|D|C";
                        ColumnSummary = "N|N|N|N|N|N|N|N";

                        using (generateCol = new SearchBox())
                        {
                            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grConScrip);
                        }
                    }
                    else if (tcOption.Equals("brCorporateB2519"))
                    {
                        // brCorporateB2519 uses a 20-column allocation layout that begins with the
                        // date, followed by a 9-column layout for grConScrip.
                        FieldHeader = "Date|Client Code|Client Name|DP Code|DP ID|ISIN Code|Scrip Code|Scrip Name|Product Code|Actual Holding|Rate|Holding with Prev Allocation|Shares Allocated|Family|Sub-Family|Dealer|Team Leader|Introducer|Relationship|Allocation for";
                        FieldName = "dDivdate|CCLIENTCODE|CCLIENTNAME|CBENDPCODE|CBENDPID|CISINCODE|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|NACTHOLDINGQTY|NRATE|NDPALLOCATEDSHARES|NCLALLOCATEDSHARES|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCER|CRELATIONSHIP|CALLOCATIONFOR";
                        ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N";
                        ColumnWidth = "90|100|180|90|90|100|100|100|90|100|100|100|100|80|80|80|80|80|80|80";
                        // The data type codes are passed to Generate unchanged.
                        DataType = "D|C|C|C|C|C|C|C|N|N8|N8|N8|N8|C|C|C|C|C|C|C";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                        using (generateCol = new SearchBox())
                        {
                            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grConBonusAllocated);
                        }

                        FieldHeader = "Dividend Date|Ben Pos Date|Ben DpId|Ben DpCode |Ben Name|Ben Position|Cumulative Units|Div. Units|Div. Rate ";
                        FieldName = "dDivdate|dBenPosdt|cBENdpid|cBendpcode|cBENname|nBenpos|nCummunits|nDivunits|nDivrate";
                        ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        ColumnWidth = "100|100|150|110|100|100|100|100|100";
                        DataType = "D|D|C|C|C|N2|N2|N2|N8";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N";

                        using (generateCol = new SearchBox())
                        {
                            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grConScrip);
                        }
                    }
                    else
                    {
                        // Only brCorporateB1310 with both POA boxes checked gets this 46-column
                        // layout. In it, only client code, client name, branch code, buy date, buy
                        // quantity and buy net rate are visible.
                        if (tcOption == "brCorporateB1310" && chkPOAstock.IsChecked == true && chkonlyPOAstock.IsChecked == true)
                        {
                            FieldHeader = "Client  Code|Client Name|Branch Code|Scrip Code|Scrip Name|Buy Date|Buy Date For Days|ISIN Code|Buy Quantity|Buy Net Rate|Cut Off Rate|Bought Amt|Sell Date|Sell Date For Days|Sell Qty|Sell Net Rate|Sales Amt|Short PRLO|Long PRLO|Cut Off  Long PRLO|Spec PRLO|No Of Days|Stock Qty|Bought Qty|Sold Qty|Bought Amt|Sold Amt|Short PRLO Total|Long PRLO Total|Cut Off PRLO Total|Spec PRLO Total|OS Purch Qty|OS Sales Qty|OS Purchase Value|OS Sales Values|Global Short Brought Amt|Global Short Sold Amt|Global Long Bought Amt|Global Long Sold amt|Global Spec Bought Amt|Global Spec Sold Amt|Global Short PRO Total|Global Long PRLO Total|Global Cut Off Long PRLO Total|Global Spec  PRLO Total|Error Flag";
                            FieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CSCRIPCODE|CSCRIPNAME|DBUYDATE|DBUYDATEFORDAYS|CISINCODE|NBUYQUANTITY|NBUYNETRATE|NCUTOFFRATE|NBOUGHTAMT|DSELLDATE|DSELLDATEFORDAYS|NSELLQUANTITY|NSELLNETRATE|NSALESAMT|NSHORTPRLO|NLONGPRLO|NCUTOFFLONGPRLO|NSPECPRLO|NNOOFDAYS|NSTOCKQUANTITY|NBOUGHTQTY|NSOLDQTY|NBOUGHTAMOUNT|NSOLDAMOUNT|NSHORTPRLOTOTAL|NLONGPRLOTOTAL|NCUTOFFLONGPRLOTOTAL|NSPECPRLOTOTAL|NOSPURCHQTY|NOSSALESQTY|NOSPURCHVALUE|NOSSALESVALUE|NGLOBALSHRTBOUGHTAMOUNT|NGLOBALSHRTSOLDAMOUNT|NGLOBALLONGBOUGHTAMOUNT|NGLOBALLONGSOLDAMOUNT|NGLOBALSPECBOUGHTAMOUNT|NGLOBALSPECSOLDAMOUNT|NGLOBALSHORTPRLOTOTAL|NGLOBALLONGPRLOTOTAL|NGLOBALCUTOFFLONGPRLOTOTAL|NGLOBALSPECPRLOTOTAL|NERRORFLAG";
                            ColumnVisible = "Y|Y|Y|N|N|Y|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            ColumnWidth = "110|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                            DataType = "C|C|C|C|C|D|C|C|N3|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                            ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        else
                        {
                            // The 15-column fallback layout covers brCorporateB1308,
                            // brCorporateB1310 unless both POA boxes are checked, and any other
                            // option.
                            FieldHeader = "Client Code|Client Name|DP Code|DP ID|ISIN Code|Product Code|Holding|Shares Allocated|Family|Sub-Family|Dealer|Team Leader|Introducer|Relationship|Allocation for";
                            FieldName = "CCLIENTCODE|CCLIENTNAME|CBENDPCODE|CBENDPID|CISINCODE|NPRODUCTCODE|NHOLDINGQTY|NCLALLOCATEDSHARES|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCER|CRELATIONSHIP|CALLOCATIONFOR";
                            ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y";
                            ColumnWidth = "100|180|95|110|100|100|100|100|80|80|80|80|80|80|80";
                            DataType = "C|C|C|C|C|N|N|N|C|C|C|C|C|C|C";
                            ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }

                        using (generateCol = new SearchBox())
                        {
                            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grConBonusAllocated);
                        }
                    }
                }
                // Example: for brCorporateB1310 with chkPOAstock checked and chkonlyPOAstock
                // unchecked, the fallback layout is used, yet the condition here is false, so the
                // allocated shares column stays read-only. The column is looked up by field name,
                // so it must exist in the layout just generated.
                if (tcOption.Equals("brCorporateB1308") || (tcOption.Equals("brCorporateB1310") && chkPOAstock.IsChecked == false && chkonlyPOAstock.IsChecked == false))
                    grConBonusAllocated.Columns["NCLALLOCATEDSHARES"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // For brCorporateB1560 the holding quantity is the editable column instead of the
                // allocated shares.
                if (tcOption.Equals("brCorporateB1560")) grConBonusAllocated.Columns["NHOLDINGQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }

        #region File Upload Completed
        /// <summary>
        /// Handles the ISIN or office-account check. A reply that starts with "99" is accepted
        /// silently. Any other reply shows a validation message and puts focus on the checked text
        /// box.
        /// </summary>
        void loData_checkisinCompleted(object sender, FenraTo.DayToDayProxy.checkisinCompletedEventArgs e)
        {
            // The check goes ahead only when DeCompressor.ErrorHandle returns true for the call's
            // error.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                if (!e.Result.Substring(0, 2).Equals("99"))
                {
                    // tcCallingfrom chooses which field was checked, so it decides which text box
                    // the message names.
                    if (tcCallingfrom == "OFFICEAc")
                    {
                        MessageHelper.Show("Client code " + ctxtOfficeAccount.Text + " does not exist in Master", "Validation", ctxtOfficeAccount);
                    }
                    else
                    {
                        MessageHelper.Show("Invalid ISIN code " + ctxtSecurityISINCOde.Text, "Validation", ctxtSecurityISINCOde);
                    }
                }


            }
        }
        /// <summary>
        /// Handles the journal-date lock check and, when the date is not reported as locked, starts
        /// the allocation detail fetch. The result of that fetch is handled by
        /// loData_getdetforBonusallocCompleted.
        /// </summary>
        void loData_getLockstateCompleted(object sender, FenraTo.DayToDayProxy.getLockstateCompletedEventArgs e)
        {
            try
            {
                // Cleared first so the lock message and early return do not leave the screen
                // marked as loading.
                IsLoading = false;
                // The lock message and return happen only when ErrorHandle is true and the result
                // is exactly 1; any other outcome goes on to the fetch.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty) && e.Result.Equals(1))
                {
                    MessageHelper.Show("Journal date " + dtTransactionDate.DisplayText + " has been locked by User", "Journal date Problem", dtTransactionDate);
                    return;
                }
                // The fetch runs only when the DP details grid has an items source. Otherwise the
                // handler ends with no request and controls untouched.
                if (grConDpDetails.ItemsSource != null)
                {
                    EnableDisableControl(false);

                    IsLoading = true;
                    // The display text is passed through Helper.year4Dig and then parsed as
                    // dd/MM/yyyy under en-GB. Text that does not match throws a FormatException,
                    // which the catch below handles.
                    DateTime asondt = DateTime.ParseExact(Helper.year4Dig(dtTransactionDate.DisplayText), "dd/MM/yyyy",
                        new CultureInfo("en-GB"));

                    // Only entries with NTOTALSHARES above zero are sent. An entry with 0 shares
                    // is dropped from the request.
                    List<BonusallocationSC> benposlist = _Benidlist.Where(p => p.NTOTALSHARES > 0).ToList();

                    // A new client is created for each request, so the += below attaches to that
                    // instance and handlers do not pile up on one client across runs.
                    loData = ServiceFactory.CreateDayToDayClient();
                    getSettlementMaster booktype = cboExchangeBooktype.SelectedItem as getSettlementMaster;

                    IsLoading = true;
                    // Both POA dates default to now and are replaced by the start and end date
                    // boxes only when chkPoolac is checked.
                    DateTime poastartdt = DateTime.Now;
                    DateTime poaenddt = DateTime.Now;
                    if (chkPoolac.IsChecked == true)
                    {
                        poastartdt = DateTime.ParseExact(Helper.year4Dig(dtStartDate.DisplayText), "dd/MM/yyyy",
                                                   new CultureInfo("en-GB"));
                        poaenddt = DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy",
                                               new CultureInfo("en-GB"));
                    }
                    // When no scrip file was imported, an empty list is sent in place of any
                    // earlier import.
                    if (!lbScripimport)
                    {
                        _ImportScripcode = new List<ScripDataSC>();
                    }
                    // The format type is 1 by default and 2 only when the file format box reads
                    // exactly "BSE Site".
                    int _FormatType = 1;
                    if (cboFileformat.Text == "BSE Site") { _FormatType = 2; }
                    // The handler is attached before the async call so the completion cannot be
                    // missed.
                    loData.getdetforBonusallocCompleted += new EventHandler<getdetforBonusallocCompletedEventArgs>(loData_getdetforBonusallocCompleted);
                    // Each checkbox is compared with true, so an unset (null) box counts as
                    // unchecked. chkPoolac is sent as 1 or 0 rather than a bool.
                    loData.getdetforBonusallocAsync(benposlist, booktype.EXCHCODE, booktype.GROUPCODE,
                                                       booktype.VALLAN, leScrip.DisplayText, 0, 0, asondt, 0, tcOption, 
                                                       chkAllocatebyQty.IsChecked == true, chkPOAstock.IsChecked == true, chkPoolac.IsChecked == true ? 1 : 0, poastartdt, poaenddt, _ImportScripcode, chkonlyPOAstock.IsChecked == true, _FormatType, chkonlyPool.IsChecked == true);

                }
            }
            catch (Exception ex)
            {
                // On failure, loading is cleared and only the fourth button flag is set to true
                // before the exception is logged.
                IsLoading = false;
                EnableDisablebuttons(false, false, false, true, false);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// PageLoad runs first whatever the reply. When the first result entry reads "false" in any
        /// letter case, all controls and buttons are disabled and the user is told. Any other first
        /// entry enables the controls with the second set of button flags. A null or empty result,
        /// or a reply with an error, leaves the state that PageLoad set.
        /// </summary>
        void loData_RoleCheckCompleted(object sender, FenraTo.DayToDayProxy.RoleCheckCompletedEventArgs e)
        {
            try
            {

                PageLoad();
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        if (e.Result[0].ToString().ToUpperInvariant().Equals("FALSE"))
                        {
                            EnableDisableControl(false);
                            EnableDisablebuttons(false, false, false, false, false);
                            MessageHelper.Show("User has not rights to access this option");
                        }
                        else
                        {
                            EnableDisableControl(true);
                            EnableDisablebuttons(true, false, false, true, true);
                        }

                    }

                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Upload errors are only shown to the user; no service call follows.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// After an upload finishes, tcXmlfile is passed to the service call chosen by tcOption.
        /// brCorporateB2519 saves or fetches, depending on lbLiquidsave. brCorporateB1306,
        /// brCorporateB1308 and brCorporateB1310 call the export allocation. brCorporateB1560 calls
        /// getScripDemergerSave. Any other option sends nothing.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // The client is created before the state check, so a new one is made even when the
                // upload did not reach the Uploaded state.
                loData = ServiceFactory.CreateDayToDayClient();

                // The state is compared by its enum name, so only the exact "Uploaded" value goes
                // on.
                if (e.ItemInfo.State.ToString().Equals("Uploaded"))
                {
                    if (tcOption.Equals("brCorporateB2519"))
                    {
                        // lbLiquidsave chooses between saving the allocation with the expiry date
                        // and fetching it with the as-on date. Both calls read the same date box.
                        if (lbLiquidsave)
                        {
                            DateTime dtexpiredt = DateTime.ParseExact(Helper.year4Dig(dtxtDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            getSettlementMaster booktype = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                            loData.saveliquidbeesallocCompleted += new EventHandler<saveliquidbeesallocCompletedEventArgs>(loData_saveliquidbeesallocCompleted);
                            loData.saveliquidbeesallocAsync(tcXmlfile, booktype.EXCHCODE, booktype.GROUPCODE, booktype.VALLAN, dtexpiredt, Convert.ToString(leScrip.EditValue), Convert.ToString(cboTransBooktype.EditValue));
                        }
                        else
                        {
                            getSettlementMaster booktype = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                            DateTime asondt = DateTime.ParseExact(Helper.year4Dig(dtxtDate.DisplayText), "dd/MM/yyyy",
                            new CultureInfo("en-GB"));

                            loData.getLiquidbeesCompleted += new EventHandler<getLiquidbeesCompletedEventArgs>(loData_getLiquidbeesCompleted);
                            loData.getLiquidbeesAsync(tcXmlfile, booktype.EXCHCODE, booktype.GROUPCODE, booktype.VALLAN, Convert.ToString(leScrip.EditValue), asondt);
                        }
                    }
                    else
                    {
                        // All three dates are parsed before the option is checked, so a bad POA or
                        // transaction date throws even for options that send no request.
                        DateTime POADT = DateTime.ParseExact(Helper.year4Dig(dtPOADate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        DateTime arrivaldt = DateTime.ParseExact(Helper.year4Dig(dtTransactionDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        DateTime asondt = DateTime.ParseExact(Helper.year4Dig(dtxtDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        getSettlementMaster booktype = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                        // A blank settlement master is the default. When chkFundedStock is
                        // unchecked, its fields are never read, because the call sends a space and
                        // 0 in their place.
                        getSettlementMaster fundedbooktype = new getSettlementMaster();

                        if (chkFundedStock.IsChecked == true)
                        {
                            // If nothing is selected in the funded booktype box, the as-cast gives
                            // null and reading its fields in the call throws into the catch.
                            fundedbooktype = cboExchangeBooktypeFudedestock.SelectedItem as getSettlementMaster;
                        }
                        if (tcOption == "brCorporateB1306" || tcOption.Equals("brCorporateB1308") || tcOption.Equals("brCorporateB1310"))
                        {
                            // For brCorporateB1308, entrydt2 is parsed from the same box as
                            // entrydt. The other two options read it from dtEntryDate instead.
                            DateTime entrydt = DateTime.ParseExact(Helper.year4Dig(dtxtEntryDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                            DateTime entrydt2 = tcOption.Equals("brCorporateB1308") ? DateTime.ParseExact(Helper.year4Dig(dtxtEntryDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")) : DateTime.ParseExact(Helper.year4Dig(dtEntryDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB")); 

                            loData.getExportBonusallocCompleted += new EventHandler<getExportBonusallocCompletedEventArgs>(loData_getExportBonusallocCompleted);

                            // The rate sent is the rights rate for brCorporateB1308. For the other
                            // options it is the bonus rate only when allocating by quantity, and 0
                            // otherwise. The new scrip code, name and ISIN are sent only for
                            // brCorporateB1310, with a single space otherwise. The open settlement
                            // is always 0 for brCorporateB1308. A blank ratio box is sent as 0.
                            // The ratio and settlement text boxes go through Convert.ToInt16 and
                            // Convert.ToInt32, so non-numeric text throws into the catch below.
                            loData.getExportBonusallocAsync(tcXmlfile, booktype.EXCHCODE, booktype.GROUPCODE, booktype.VALLAN, asondt, Convert.ToString(leScrip.EditValue), Convert.ToString(cboTransBooktype.EditValue), entrydt, arrivaldt, tcOption.Equals("brCorporateB1310") ? ctxtNewScripCode.Text : " ", tcOption.Equals("brCorporateB1310") ? ctxtNewScripName.Text : " ", tcOption.Equals("brCorporateB1310") ? ctxtSecurityISINCOde.Text : " ", tcOption, tcOption.Equals("brCorporateB1308") ? Convert.ToDouble(ntxtRightsRate.Text) : chkAllocatebyQty.IsChecked == true ? Convert.ToDouble(ntxtBonusRate.Text) : 0, chkAllocatebyQty.IsChecked == true, chkPOAstock.IsChecked == true, chkonlyPOAstock.IsChecked == true, Convert.ToString(cboPOATransBooktype.EditValue), entrydt2, bllBase.IntShort(ntxtBonusRatio.Text), bllBase.IntShort(ntxtBonusRatio2.Text), Convert.ToInt32(nchkAvoidfrac.IsChecked), tcOption == "brCorporateB1308" ? 0 : Convert.ToInt32(ntxtOpenSettlemnt.Text), POADT, chkFundedStock.IsChecked == true ? 1 : 0, chkFundedStock.IsChecked == true ? fundedbooktype.EXCHCODE : " ", chkFundedStock.IsChecked == true ? fundedbooktype.GROUPCODE : " ", chkFundedStock.IsChecked == true ? fundedbooktype.VALLAN : 0);


                        }
                        else if (tcOption == "brCorporateB1560")
                        {
                            int _dematism;
                            // Convert.ToInt32 on the checkbox state gives 1 when checked and 0
                            // when unchecked or unset.
                            _dematism = Convert.ToInt32(nchkMainCompClose.IsChecked);
                            loData.getScripDemergerSaveCompleted += new EventHandler<getScripDemergerSaveCompletedEventArgs>(loData_getScripDemergerSaveCompleted);

                            DateTime entrydt = DateTime.ParseExact(Helper.year4Dig(dtxtEntryDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                            loData.getScripDemergerSaveAsync(asondt, booktype.EXCHCODE, booktype.GROUPCODE, Convert.ToString(cboTransBooktype.EditValue), booktype.VALLAN, Convert.ToString(leScrip.EditValue), tcXmlfile, _dematism, Convert.ToString(cboPOATransBooktype.EditValue), chkPOAstock.IsChecked == true, entrydt, chkonlyPOAstock.IsChecked == true, Convert.ToInt32(ntxtOpenSettlemnt.Text), POADT);
                        }

                    }
                }
            }
            catch (Exception ex)
            {
                // On failure the error is logged, loading is cleared and controls are re-enabled.
                // Only the second, third and fourth button flags are set to true.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(true);
                EnableDisablebuttons(false, true, true, true, false);
            }
        }
    }
}
