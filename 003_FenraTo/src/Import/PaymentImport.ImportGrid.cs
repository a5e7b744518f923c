/*
 * Drives the import screen of a partial control that serves several import options, each chosen by
 * the string in lcOptionName. setDetails sets up the screen for the option. ShortCutBind and
 * getTabHeading fill the shortcut help and the headings. ImportClick lets the user pick a file and
 * hands its reader to FileWriteMessage. For SEBICOMP, ImportFileInGrid parses pipe-delimited
 * payment rows into the grid with totals, and it fills IFSC codes only from entries ReadIFSCDet
 * has already loaded into _IFSC. The select-all handlers rewrite inSelected on the bound rows and
 * rebind the grid, and the signature handlers show an image file in a modal window.
 */
#region NameSpace
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using System.Windows.Media.Imaging;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using Model;
using FenraTo.MISReportProxy;
using TalteTra;
#endregion NameSpace

namespace FenraTo.Import
{
    public partial class PaymentImport : BaseControl
    {
        #region CommandSampleFile
        /// <summary>
        /// Starts an asynchronous request for the sample file that matches the current import
        /// option. It returns true as soon as the request is sent, so true means only that the call
        /// was started, not that a file arrived.
        /// </summary>
        bool CommandSampleFile()
        {
            // Stays empty for any option other than the three below, and the request is then sent
            // with an empty name.
            string lcImpUtilNam = "";

            if (lcOptionName == "ImportUtil742")
                lcImpUtilNam = "Import-JV";
            else if (lcOptionName == "ImportUtil744")
                lcImpUtilNam = "Import-Receipts";
            else if (lcOptionName == "ImportUtil746")
                lcImpUtilNam = "Import-Payment";

            // Sample files are asked for in pipe-delimited form, the same format that ReadIFSCDet
            // and ImportFileInGrid split on.
            string lcRegForm = "Pipe Delimited";

            // Each call creates a new addon client and stores it in _proxyaddon, replacing any
            // earlier one; ImportClick does the same. The control itself is passed as the last
            // argument of the async call.
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.getSampleFilesAsync(lcImpUtilNam, lcRegForm, this);

            return true;
        }
        #endregion CommandSampleFile
        #region ShortcutKeyInfo
        /// <summary>
        /// Only sets the ShowShortcutKeyInfo flag; the shortcut rows are built separately by
        /// ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// ShortCut keys binding in Grid
        /// </summary>
        private void ShortCutBind()
        {
            // Import key name attached to the Import row, and for the bulk scan voucher options
            // also to the Save row. Options not matched in the switch keep an empty string.
            string lcimport = string.Empty;
            switch (lcOptionName)
            {
                case "ImportUtil746"://Finacle
                case "PersonalAd2071":
                case "SEBICOMP":
                case "Finacle_PaymentImport"://Finacle
                    lcimport = "PaymentImport";
                    break;
                case "ImportUtil742"://Finacle
                    lcimport = "JournalImport";
                    break;
                case "ImportUtil744":
                case "Finacle_ReceiptImport"://Finacle
                    lcimport = "ReceiptImport";
                    break;
                case "JournalDrC2792":
                    lcimport = "ImportBulkScanJournalVoucher";

                    break;
                case "CashBankPa2796":
                    lcimport = "ImportBulkScanPaymentVoucher";

                    break;
                case "cashrecadd2794":
                    lcimport = "ImportBulkScanReceiptVoucher";

                    break;
                case "RecReqMIS":
                    lcimport = "RECEIPTREQUESTMIS";
                    break;
            }
            // Each row holds the button caption in STr1, its key combination in STr2, a
            // description in STr3 and, where set, the import key name in STr4.
            List<tbllds> lstcols = new List<tbllds>();
            // RecReqMIS gets Ok, Import and Excel rows; every other option gets Excel, Import,
            // Export and Save rows.
            if (lcOptionName == "RecReqMIS")
            {
                lstcols.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Excute Method" });
                lstcols.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = lcimport });
                lstcols.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            }
            else
            {
                lstcols.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstcols.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = lcimport });
                lstcols.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "" });
                // Only the three bulk scan voucher options carry the import key name on the Save
                // row.
                if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
                    lstcols.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = lcimport });
                else
                    lstcols.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            }
            ShortcutKeyInfo.FillGrid(lstcols, true);
        }
        #endregion ShortcutKeyInfo
        /// <summary>
        /// Builds _IFSC, the bank master list that ImportFileInGrid searches for IFSC codes, from a
        /// pipe-delimited file with one entry per line. A new list replaces the old one before
        /// reading. An empty file therefore leaves _IFSC empty, and a read that fails partway keeps
        /// only the lines read before the failure.
        /// </summary>
        private void ReadIFSCDet(byte[] byteInFile)
        {
            try
            {
                string ls = null;
                _IFSC = new List<getBankmaster>();
                System.IO.Stream mystream = new System.IO.MemoryStream(byteInFile);
                StreamReader rd = new StreamReader(mystream, false);
                ls = rd.ReadLine();

                // An empty file sets isPaymentSave and clears IsLoading, the same handling
                // ImportFileInGrid gives an empty payment file.
                if (ls == null)
                {
                    isPaymentSave = true;
                    IsLoading = false;
                    return;
                }

                do
                {
                    // StringSplitOptions.None keeps empty fields, so "A||B|C|D" still yields five
                    // entries, the second one empty.
                    string[] lcStr = ls.Split(new string[] { "|" }, StringSplitOptions.None);
                    // Only lines with exactly five fields are taken. The first line with any other
                    // count ends reading, and the lines after it are ignored.
                    if (lcStr.Length != 5)
                        break;
                    // Fields 0, 1, 2 and 4 are stored and field 3 is not kept. CLIENCODE and
                    // CODINBANKCODE are the pair ImportFileInGrid matches on, and Address2 holds
                    // the value it uses as the IFSC code.
                    _IFSC.Add(new getBankmaster
                    {
                        CLIENCODE = lcStr[0],
                        CODINBANKCODE = lcStr[1],
                        Address1 = lcStr[2],
                        Address2 = lcStr[4]
                    });
                    ls = rd.ReadLine();
                } while (ls != null);
            }
            catch (Exception ex)
            {
                // Any read or parse error is logged with the method's name instead of being
                // rethrown, and IsLoading is cleared.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #region ImportFileInGrid
        /// <summary>
        /// Parses a pipe-delimited payment file into SCPaymentImport rows, binds them to
        /// grdPaymentImport, and fills the voucher count and the debit and credit totals. Only
        /// SEBICOMP is handled; any other option shows a message and leaves the grid as it was.
        /// </summary>
        protected void ImportFileInGrid(byte[] byteInFile)
        {
            try
            {
                if (lcOptionName == "SEBICOMP")
                {

                    // IsLoading is set before reading and cleared after a successful bind, on an
                    // empty file, or in the catch.
                    IsLoading = true;
                    string ls = null;
                    List<SCPaymentImport> lstpaymentadd = new List<SCPaymentImport>();
                    System.IO.Stream mystream = new System.IO.MemoryStream(byteInFile);
                    StreamReader rd = new StreamReader(mystream, false);
                    ls = rd.ReadLine();

                    // An empty file returns before any binding, so the grid source and the total
                    // labels are not updated.
                    if (ls == null)
                    {
                        isPaymentSave = true;
                        IsLoading = false;
                        return;
                    }

                    do
                    {
                        string[] lcStr = ls.Split(new string[] { "|" }, StringSplitOptions.None);
                        // Reading stops at the first row with fewer than 31 pipe fields (field 30
                        // is the last one read), and rows after it are not loaded, even
                        // well-formed ones. The header counts then cover only the rows read before
                        // that point.
                        if (lcStr.Length < 31)
                            break;
                        // IFSC code for this row, left empty when _IFSC is null, holds no entries,
                        // or has no match.
                        string IFSC = string.Empty;
                        if (_IFSC != null && _IFSC.Count > 0)
                        {
                            // Takes the first bank master entry whose CLIENCODE equals field 10
                            // and whose CODINBANKCODE equals field 2, and uses its Address2 as the
                            // row's IFSC code. When several entries match, only the first in file
                            // order counts.
                            getBankmaster _getBank = _IFSC.Where(bank => bank.CLIENCODE == lcStr[10] && bank.CODINBANKCODE == lcStr[2]).FirstOrDefault();
                            if (_getBank != null)
                                IFSC = _getBank.Address2;

                        }
                        // Every row starts selected, with inSelected set to 1. Field 1 must match
                        // "dd/MM/yyyy" exactly. Fields 6 and 10 must parse as doubles, field 16 as
                        // an integer, and field 30 as a 16-bit integer. A failing row throws, and
                        // the catch then abandons the whole file with nothing bound. Blank fields
                        // 22 and 24 default to 0 and blank field 25 defaults to 1, so an empty
                        // field 25 gives icentryindicator 1 while "2" gives 2.
                        lstpaymentadd.Add(new SCPaymentImport
                        {
                            inSelected = Convert.ToInt32("1"),
                            icvoucherno = lcStr[0],
                            idvoucherdate = DateTime.ParseExact(lcStr[1], "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")),
                            icbankcode = lcStr[2],
                            icexchange = lcStr[3],
                            icbranchcode = lcStr[4],
                            icchequeno = lcStr[5],
                            inamount = Convert.ToDouble(lcStr[6]),
                            icdrcrindicator = lcStr[7],
                            iccontraentry = lcStr[8],
                            icclientcode = lcStr[9],
                            infundamount = Convert.ToDouble(lcStr[10]),
                            iccrdrindicator = lcStr[11],
                            icnarration1 = lcStr[12],
                            icnarration2 = lcStr[13],
                            icnarration3 = lcStr[14],
                            icnarration4 = lcStr[15],
                            icbankreco = Convert.ToInt32(lcStr[16]),
                            iccFiller = lcStr[17],
                            iccFiller1 = lcStr[18],
                            iccFiller2 = lcStr[19],
                            iccFiller3 = lcStr[20],
                            iccFiller4 = lcStr[21],
                            icbounce = lcStr[22].Trim() == "" ? 0 : Convert.ToInt32(lcStr[22]),
                            icproductindicator = lcStr[24].Trim() == "" ? 0 : Convert.ToInt32(lcStr[24]),
                            icentryindicator = lcStr[25].Trim() == "" ? 1 : Convert.ToInt32(lcStr[25]),

                            //More Attributes
                            ModeofTransfer = lcStr[28],
                            nPurposecode = Convert.ToInt16(lcStr[30]),

                            icstatus = string.Empty,
                            IFSCCode = IFSC
                        });
                        ls = rd.ReadLine();
                    } while (ls != null);

                    // The new list replaces whatever the grid showed, including the empty source
                    // that ImportClick sets before the dialog.
                    IsLoading = false;
                    grdPaymentImport.ItemsSource = lstpaymentadd;

                    // A non-empty import enables buttons through BtnEnableDissable. An empty
                    // result, meaning the first line already had too few fields, sets
                    // isPaymentSave and calls BtnEnableDissable(true, false, false).
                    if (lstpaymentadd.Count != 0)
                    {
                        BtnEnableDissable(true, false, lcOptionName == "RecReqMIS" ? lOptionEnable : true);
                    }
                    else
                    {
                        isPaymentSave = true;
                        BtnEnableDissable(true, false, false);
                    }
                    // When PaymentDetermin is false, the inSelected column becomes editable, so
                    // single rows can be ticked or unticked.
                    if (!PaymentDetermin)
                        grdPaymentImport.Columns["inSelected"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    //Total Debit & Credit Calculation
                    lcTotalDebit = Convert.ToString(lstpaymentadd.Sum(SCPaymentImport => SCPaymentImport.inamount).ToString("n2"));
                    // The debit total sums inamount and the credit total sums infundamount over
                    // every loaded row, formatted with "n2" in the current culture. For example,
                    // 1234.5 and 100 give "1,334.50" under a culture that groups with commas.
                    lcTotalCredit = Convert.ToString(lstpaymentadd.Sum(SCPaymentImport => SCPaymentImport.infundamount).ToString("n2"));
                    ntxtTotalVouchers.Content = Convert.ToString(lstpaymentadd.Count);
                    ntxtVoucherCr.Content = lcTotalCredit;
                    ntxtVoucherDr.Content = lcTotalDebit;

                }
                else
                    AppControls.MessageHelper.Show("Option is not Enable to use it in this Manner");
            }
            catch (Exception ex)
            {
                // A parse error clears IsLoading but leaves the grid source and the total labels
                // unchanged.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }
        #endregion ImportFileInGrid

        #region setDetails
        /// <summary>
        /// Sets up the control for lcOptionName: the action navigator, the sample file command,
        /// visible panels, grid columns and the reports client. Each step is decided by its own
        /// option test, so one option can match several of them.
        /// </summary>
        protected void setDetails()
        {
            try
            {
                // navCrud becomes the current action control for every option.
                _CurrActionControl = navCrud;

                // Only the three ImportUtil options show the sample file command; these are the
                // same three options that CommandSampleFile maps to sample names.
                if (lcOptionName == "ImportUtil742" || lcOptionName == "ImportUtil744" || lcOptionName == "ImportUtil746")
                    navCrud.ShowSampleFile = true;

                // The bulk scan voucher options hide the header tab and the debit and credit
                // labels and show the signature layout. They skip GridColumnGenerator and
                // GridErrorGenerator, which run for every other option.
                if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
                {
                    TabPayImportHeader.Visibility = ntxtVoucherDr.Visibility = ntxtVoucherCr.Visibility = Visibility.Collapsed;
                    laySign.Visibility = Visibility.Visible;
                }
                else
                {
                    GridColumnGenerator();
                    GridErrorGenerator();
                }

                // These three options switch ActAsTabControl off; every other option keeps its
                // current value.
                if (lcOptionName == "brDalvezoRe2636_JV" || lcOptionName == "brDalvezoRe2636" || lcOptionName == "PrintingCharges_JV")
                {
                    ActAsTabControl = false;
                }

                // Every option except RecReqMIS gets a new MIS reports client in loWebSrv1.
                // RecReqMIS instead has its tile group hidden.
                if (lcOptionName != "RecReqMIS")
                {
                    TalteTra.BindingProperties loBProp = new TalteTra.BindingProperties();
                    loBProp.setAccruedInt = true;
                    loWebSrv1 = ServiceFactory.CreateMISReportsClient();
                }
                else
                {
                    lyGrpTiles.Visibility = Visibility.Collapsed;
                }

                // For RecReqMIS, CheckRole runs last, after the tile group is hidden.
                if (lcOptionName == "RecReqMIS")
                    CheckRole();

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion setDetails

        #region Image_MouseLeftButtonDown
        /*
         * Event Responsible for Displaying Signature Image from the Grid
         */
        private void Image_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Acts on grdSign's current row only when it is an SCRptstatus with SourceUpdate set
            // and a non-blank voucher number. CDESCRIPTION is then read as a file path, and its
            // bytes are passed to ShowSignature.
            SCRptstatus _obj = grdSign.CurrentItem as SCRptstatus;
            if (_obj != null && _obj.SourceUpdate && !string.IsNullOrWhiteSpace(_obj.CVOUCHERNUMBER))
            {
                ShowSignature(File.ReadAllBytes(_obj.CDESCRIPTION));
            }
        }
        /*
         * Image Window Method
         */
        private void ShowSignature(byte[] vImageSource)
        {
            // Null or empty bytes open no window.
            if (vImageSource != null && vImageSource.Length > 0)
            {
                MyExtendedImage myImage = new MyExtendedImage
                {
                    VerticalAlignment = VerticalAlignment.Stretch,
                    HorizontalAlignment = HorizontalAlignment.Stretch
                };
                // A fixed 300 by 300 window holds an image control stretched to fill it.
                DXWindow win = new DXWindow
                {
                    Width = 300,
                    Height = 300,
                    HorizontalAlignment = HorizontalAlignment.Center,
                    VerticalContentAlignment = VerticalAlignment.Top
                };

                // StreamSource can only be set between BeginInit and EndInit, which is why the
                // bitmap is set up in this order before it is assigned to the image.
                BitmapImage bitmap = new BitmapImage();
                MemoryStream mstream = new MemoryStream(vImageSource);
                bitmap.BeginInit();
                bitmap.StreamSource = mstream;
                bitmap.EndInit();
                myImage.ImageSource = bitmap;
                win.Content = myImage;
                // ShowDialog blocks until the user closes the window.
                win.ShowDialog();
            }
        }
        #endregion Image_MouseLeftButtonDown


        #region getTabHeading
        /*
         * Method for Heading the Option For Tab & Page
         */
        private void getTabHeading(String OptionCalled)
        {
            // "TabHeader" sets the tab item's header and "PageHeader" sets TabHeader; any other
            // argument does nothing, and options not listed leave the header unchanged. SEBICOMP
            // gets "Payment Request" on the tab but a longer title on the page.
            switch (OptionCalled)
            {
                case ("TabHeader"):
                    // PersonalAd2071 is checked first and leaves the switch at once, so it never
                    // reaches the chain below.
                    if (lcOptionName == "PersonalAd2071")
                    {
                        tbiPayImportI.Header = "Payment Import";
                        break;
                    }
                    if (lcOptionName == "ImportUtil742")
                        tbiPayImportI.Header = "JV Entry Import";
                    else if (lcOptionName == "ImportUtil744" || lcOptionName == "Finacle_ReceiptImport")
                        tbiPayImportI.Header = "Receipt Entry Import";
                    else if (lcOptionName == "ImportUtil746" || lcOptionName == "Finacle_PaymentImport")
                        tbiPayImportI.Header = "Payment Entry Import";
                    else if (lcOptionName == "RecReqMIS")
                        tbiPayImportI.Header = "Receipt Request MIS";
                    else if (lcOptionName == "SEBICOMP")
                        tbiPayImportI.Header = "Payment Request";
                    // The TabHeader case ends here for every option other than PersonalAd2071.
                    break;
                case ("PageHeader"):
                    if (lcOptionName == "PersonalAd2071")
                    {
                        TabHeader = "Payment Import";
                        break;
                    }
                    if (lcOptionName == "ImportUtil742")
                        TabHeader = "JV Entry Import";
                    else if (lcOptionName == "ImportUtil744" || lcOptionName == "Finacle_ReceiptImport")
                        TabHeader = "Receipt Entry Import";
                    else if (lcOptionName == "ImportUtil746" || lcOptionName == "Finacle_PaymentImport")
                        TabHeader = "Payment Entry Import";
                    else if (lcOptionName == "RecReqMIS")
                        TabHeader = "Receipt Request MIS";
                    else if (lcOptionName == "SEBICOMP")
                        TabHeader = "SEBI Compilance Payment Request";
                    break;
            }
        }
        #endregion getTabHeading

        /// <summary>
        /// Sets inSelected to 0 and rebinds the grid. The list type expected depends on the option
        /// group, and if the grid source is not a list of that type, including null, nothing
        /// changes.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                switch (lcOptionName)
                {
                    case "ImportUtil746"://Finacle
                    case "PersonalAd2071":
                    case "SEBICOMP":
                    case "Finacle_PaymentImport"://Finacle
                        // Payment options clear every row in the bound list, including rows the
                        // grid is not showing, and bind that same list back.
                        List<SCPaymentImport> chkSCPaymentImport = grdPaymentImport.ItemsSource as List<SCPaymentImport>;
                        if (chkSCPaymentImport == null)
                            break;
                        List<SCPaymentImport> chkSCPaymentImportTemp = new List<SCPaymentImport>();
                        for (int i = 0; i < grdPaymentImport.VisibleRowCount; i++)
                        {
                            SCPaymentImport SCPaymentImport_OBJ = grdPaymentImport.GetRow(i) as SCPaymentImport;
                            chkSCPaymentImportTemp.Add(SCPaymentImport_OBJ);
                        }
                        chkSCPaymentImport.Select(x => x).ToList().ForEach(SCPaymentImport =>
                            {
                                SCPaymentImport.inSelected = 0;
                            }
                            );
                        // Assigning null first makes the next assignment a real change, so the
                        // grid reloads and shows the new inSelected values even though the same
                        // list object is bound again.
                        grdPaymentImport.ItemsSource = null;
                        grdPaymentImport.ItemsSource = chkSCPaymentImport;
                        break;
                    case "ImportUtil742":
                    case "PrintingCharges_JV":
                    case "brDalvezoRe2636_JV":
                        List<ScJvImport> chkJVImport = grdPaymentImport.ItemsSource as List<ScJvImport>;
                        if (chkJVImport == null)
                            break;
                        // JV options build a new list from GetRow for 0 up to VisibleRowCount
                        // minus one, clear those rows, and bind the new list as the source. The
                        // grid then holds only the rows collected here.
                        List<ScJvImport> chkJVImportTemp = new List<ScJvImport>();
                        for (int i = 0; i < grdPaymentImport.VisibleRowCount; i++)
                        {
                            ScJvImport ScJvImport_OBJ = grdPaymentImport.GetRow(i) as ScJvImport;
                            chkJVImportTemp.Add(ScJvImport_OBJ);
                        }
                        chkJVImportTemp.Select(x => x).ToList().ForEach(jvRow =>
                        {
                            jvRow.inSelected = 0;
                        }
                        );
                        grdPaymentImport.ItemsSource = null;
                        grdPaymentImport.ItemsSource = chkJVImportTemp;
                        break;
                    case "ImportUtil744":
                    case "brDalvezoRe2636":
                    case "Finacle_ReceiptImport":
                        List<ScReciptImport> chkSCReciptImport = grdPaymentImport.ItemsSource as List<ScReciptImport>;
                        if (chkSCReciptImport == null)
                            break;
                        // Receipt options follow the same path as the JV branch, using
                        // ScReciptImport rows.
                        List<ScReciptImport> chkSCReciptImportTemp = new List<ScReciptImport>();
                        for (int i = 0; i < grdPaymentImport.VisibleRowCount; i++)
                        {
                            ScReciptImport ScReciptImport_OBJ = grdPaymentImport.GetRow(i) as ScReciptImport;
                            chkSCReciptImportTemp.Add(ScReciptImport_OBJ);
                        }
                        chkSCReciptImportTemp.Select(x => x).ToList().ForEach(receiptRow =>
                        {
                            receiptRow.inSelected = 0;
                        }
                        );
                        grdPaymentImport.ItemsSource = null;
                        grdPaymentImport.ItemsSource = chkSCReciptImportTemp;
                        break;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Mirrors chkSelectAll_Unchecked but sets inSelected to 1, with the same rebinding for
        /// each option group.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                switch (lcOptionName)
                {
                    // The payment cases here do not include Finacle_PaymentImport, and the receipt
                    // cases do not include brDalvezoRe2636, so ticking Select All does nothing
                    // for those options. Unticking still clears them.
                    case "ImportUtil746":
                    case "PersonalAd2071":
                    case "SEBICOMP":
                        // Like the clearing handler, the payment branch marks every row of the
                        // bound list and binds the same list back.
                        List<SCPaymentImport> chkSCPaymentImport = grdPaymentImport.ItemsSource as List<SCPaymentImport>;
                        if (chkSCPaymentImport == null)
                            break;
                        List<SCPaymentImport> chkSCPaymentImportTemp = new List<SCPaymentImport>();
                        for (int i = 0; i < grdPaymentImport.VisibleRowCount; i++)
                        {
                            SCPaymentImport SCPaymentImport_OBJ = grdPaymentImport.GetRow(i) as SCPaymentImport;
                            chkSCPaymentImportTemp.Add(SCPaymentImport_OBJ);
                        }
                        chkSCPaymentImport.Select(x => x).ToList().ForEach(SCPaymentImport =>
                        {
                            SCPaymentImport.inSelected = 1;
                        }
                            );
                        grdPaymentImport.ItemsSource = null;
                        grdPaymentImport.ItemsSource = chkSCPaymentImport;
                        break;
                    case "ImportUtil742":
                    case "PrintingCharges_JV":
                    case "brDalvezoRe2636_JV":
                        List<ScJvImport> chkJVImport = grdPaymentImport.ItemsSource as List<ScJvImport>;
                        if (chkJVImport == null)
                            break;
                        // Like the clearing handler, the JV branch binds a new list built from the
                        // rows the grid returns for 0 up to VisibleRowCount minus one.
                        List<ScJvImport> chkJVImportTemp = new List<ScJvImport>();
                        for (int i = 0; i < grdPaymentImport.VisibleRowCount; i++)
                        {
                            ScJvImport ScJvImport_OBJ = grdPaymentImport.GetRow(i) as ScJvImport;
                            chkJVImportTemp.Add(ScJvImport_OBJ);
                        }
                        chkJVImportTemp.Select(x => x).ToList().ForEach(jvRow =>
                        {
                            jvRow.inSelected = 1;
                        }
                            );
                        grdPaymentImport.ItemsSource = null;
                        grdPaymentImport.ItemsSource = chkJVImportTemp;
                        break;
                    case "ImportUtil744":
                    case "Finacle_ReceiptImport":
                        List<ScReciptImport> chkSCReciptImport = grdPaymentImport.ItemsSource as List<ScReciptImport>;
                        if (chkSCReciptImport == null)
                            break;
                        List<ScReciptImport> chkSCReciptImportTemp = new List<ScReciptImport>();
                        for (int i = 0; i < grdPaymentImport.VisibleRowCount; i++)
                        {
                            ScReciptImport ScReciptImport_OBJ = grdPaymentImport.GetRow(i) as ScReciptImport;
                            chkSCReciptImportTemp.Add(ScReciptImport_OBJ);
                        }
                        chkSCReciptImportTemp.Select(x => x).ToList().ForEach(receiptRow =>
                        {
                            receiptRow.inSelected = 1;
                        }
                            );
                        grdPaymentImport.ItemsSource = null;
                        grdPaymentImport.ItemsSource = chkSCReciptImportTemp;
                        break;
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #region ImportClick
        /// <summary>
        /// Responsible for Importing the pipe Delim file and showing in Grid
        /// </summary>
        /// <remarks>This will use the file provided by the user and will show in the Grid and will also provide the 
        /// Total records,Debit & Credit Total and Total Records</remarks>
        public void ImportClick()
        {
            try
            {
                // For JournalDrC2792 only, an option history entry is sent asynchronously before
                // the file is chosen, so it is recorded even if the dialog is cancelled.
                if (lcOptionName == "JournalDrC2792")
                {
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.OptionHistoryAsync("Day-To-Day", "Journal /Dr. Cr. Notes - Import Bulk Scanned Voucher - Import Click",2792);
                }


                // Buttons are disabled, both grids are cleared and the import tab is selected
                // before the dialog opens. A cancelled dialog therefore still leaves both grids
                // empty.
                setButtonsAccessebility(false);
                grdPaymentImport.ItemsSource = null;
                tbiPayImportI.IsSelected = true;
                grdErrorImport.ItemsSource = null;
                Microsoft.Win32.OpenFileDialog dlg = new Microsoft.Win32.OpenFileDialog();
                dlg.Multiselect = false;
                // RecReqMIS offers only .csv files; every other option accepts any file.
                dlg.Filter = lcOptionName == "RecReqMIS" ? "(*.csv)|*.csv" : "All files (*.*)|*.*";
                if (dlg.ShowDialog() == true)
                {
                    // icmainfilename keeps the full path of the chosen file. Reading is left to
                    // FileWriteMessage, which receives the reader with IsLoading already set; this
                    // method does not parse the file.
                    icmainfilename = dlg.FileName;
                    System.IO.Stream steam = dlg.OpenFile();
                    System.IO.StreamReader fileReader = new System.IO.StreamReader(steam);
                    IsLoading = true;
                    FileWriteMessage(fileReader);
                }
                else
                {
                    // On cancel, the buttons reset through BtnEnableDissable(true, false, false)
                    // and the five count and total labels are blanked.
                    BtnEnableDissable(true, false, false);
                    ntxtCorrectVouchers.Content = "";
                    ntxtTotalVouchers.Content = "";
                    ntxtVoucherCr.Content = "";
                    ntxtVoucherDr.Content = "";
                    ntxtVouchersPer.Content = "";
                }
            }
            catch (Exception ex)
            {
                // An exception, such as the chosen file failing to open, clears IsLoading and
                // resets the buttons as a cancel does, but leaves the labels as they were.
                IsLoading = false;
                BtnEnableDissable(true, false, false);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion ImportClick

    }
}
