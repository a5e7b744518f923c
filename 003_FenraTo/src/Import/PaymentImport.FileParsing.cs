/*
 * Reads a pipe-delimited import file line by line and turns each line into a row of the list
 * chosen by the current lcOptionName. For ImportUtil746, PersonalAd2071 and ImportUtil742, each
 * line first passes through ValidateFileCheck, which also yields a status that marks the row as an
 * error. The other options read raw lines. After the loop, rows are bound to grdPaymentImport or
 * grdSign, totals and voucher counts go to the labels, and the buttons are switched by whether
 * rows were parsed. For RecReqMIS the rows are instead serialized, compressed and sent to the
 * system support service, and its completion handler takes over. Any exception ends the import
 * with a message box.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

using FenraTo.SystemSupportProxy;
using FenraTo.AddonProxy;
using Model;
using System.Globalization;

using DevExpress.Xpf.Core;

using TalteTra;
using DevExpress.Xpf.Editors.Validation;

using AppControls;
using System.IO.Compression;
using System.ServiceModel;

namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for PaymentImport.xaml
    /// </summary>
    public partial class PaymentImport : BaseControl, IBaseControl
    {
        /// <summary>
        /// The caller passes an open reader. The method reads until the end of the stream, a blank
        /// line, or a line with no usable pipe, and it does not dispose the reader itself.
        /// </summary>
        public void FileWriteMessage(StreamReader sw)
        {
            clearTextBloc();
            // Every run starts from new lists, so rows from an earlier file never mix with the new
            // ones, and the grids are later rebound to these new instances.
            _SCPaymentImport = new List<SCPaymentImport>();
            _ScJvImport = new List<ScJvImport>();
            _ScReciptImport = new List<ScReciptImport>();
            _RecReqMIS = new List<ModrecrequestImpSC>();
            // Holds the voucher status rows for the three status options (JournalDrC2792,
            // CashBankPa2796, cashrecadd2794). They are bound to grdSign rather than to
            // grdPaymentImport.
            List<SCRptstatus> Ret3sts = new List<SCRptstatus>();
            try
            {
                int icount = 0;
                string Status = string.Empty;
                int ErrorCount = 0;
                string lcRead = null;
                // As used here, ValidateFileCheck takes the raw first line and returns the line to
                // parse, or null to stop. It also sets Status for that same line, and a non-empty
                // Status later flags the row built from it.
                lcRead = ValidateFileCheck(sw.ReadLine(), out Status);
                if (lcRead == null)
                {
                    IsLoading = false;
                    // ErrorCount is still zero at this point, so this early exit shows no message
                    // and rebinds no grid.
                    if (ErrorCount > 0) MessageHelper.Show("Error has occured While Importing. Please check the status");

                    return;
                }
                // The body runs at least once, for the first line. Each branch is responsible for
                // advancing lcRead, and the loop stops on null or on a whitespace-only line.
                do
                {

                    // IndexOf returns -1 when there is no pipe and 0 when the line starts with
                    // one, and both end the import. For example, a trailer "TOTAL 25" or a line
                    // "|x" stops the loop, while "V1|..." continues.
                    if (!string.IsNullOrWhiteSpace(lcRead) && lcRead.IndexOf("|") <= 0)
                    {
                        break;
                    }

                    // StringSplitOptions.None keeps empty fields, so "A||B" gives three fields and
                    // column positions stay fixed. A line with too few fields throws
                    // IndexOutOfRangeException at the first missing index, which the catch below
                    // reports.
                    string[] tmpRead = lcRead.Split(new string[] { "|" }, StringSplitOptions.None);

                    if (lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794")
                    {
                        // Column 0 is the voucher number and column 1 is a description that is
                        // also tested as a file path. SourceUpdate starts false until that path is
                        // confirmed.
                        Ret3sts.Add(new SCRptstatus
                        {
                            CVOUCHERNUMBER = tmpRead[0],
                            CDESCRIPTION = tmpRead[1],
                            SourceUpdate = false
                        });

                        // A row counts as updated only when column 1 is non-blank and names a file
                        // that exists on disk.
                        if (!string.IsNullOrWhiteSpace(tmpRead[1]) && File.Exists(tmpRead[1]))
                        {
                            // For the journal option, a voucher number that does not start with
                            // "JV" gets a CSUCCESS message; it is still uploaded but not counted
                            // as correct below.
                            // Substring(0, 2) throws on a voucher number shorter than two
                            // characters.
                            if (lcOptionName == "JournalDrC2792" && Ret3sts[Ret3sts.Count() - 1].CVOUCHERNUMBER.Substring(0, 2) != "JV")
                                Ret3sts[Ret3sts.Count() - 1].CSUCCESS = "Not a Valid Vouc";
                            // Ret3sts[Ret3sts.Count() - 1] is the row added just above.
                            Ret3sts[Ret3sts.Count() - 1].SourceUpdate = true;
                        }

                        // These options read the next line raw, without ValidateFileCheck, so
                        // Status keeps the value set for the first line.
                        lcRead = sw.ReadLine();
                    }

                    else if (lcOptionName == "RecReqMIS")
                    {
                        // The next line is read before the row is built, because tmpRead already
                        // holds the current line's fields.
                        lcRead = sw.ReadLine();
                        // icount is 0 only on the first pass, so the first line is treated as a
                        // header and skipped. A file with a header and two data lines yields two
                        // rows.
                        if (icount > 0)
                        {
                            _RecReqMIS.Add(new ModrecrequestImpSC
                            {
                                CCHEQUENO = Convert.ToString(tmpRead[0]),
                                NAMOUNTREQUESTED = Convert.ToDouble(tmpRead[1]),
                                REEMARK1 = Convert.ToString(tmpRead[2]),
                                REEMARK2 = Convert.ToString(tmpRead[3]),
                                REEMARK3 = Convert.ToString(tmpRead[4]),
                                REEMARK4 = Convert.ToString(tmpRead[5])
                            });
                        }
                        icount++;
                    }
                    else if (lcOptionName == "ImportUtil746" | lcOptionName == "PersonalAd2071")
                    {
                        // Status here belongs to the line being parsed, because ValidateFileCheck
                        // ran on that same line. Each line with a non-empty status adds one to
                        // ErrorCount.
                        if (Status.Trim() != string.Empty) ErrorCount += 1;

                        // Rows with a status start unselected (inSelected 0) and flagged isError,
                        // while the others start selected. Blank numeric columns default to 0,
                        // except column 25, which defaults to 1. Column 29 is not read, and column
                        // 30 must hold an integer. Column 1 must match dd/MM/yyyy exactly, with
                        // two digits each for day and month. Narration columns get a leading
                        // space.
                        _SCPaymentImport.Add(
                                new SCPaymentImport
                                {
                                    inSelected = Status.Trim() != "" ? 0 : 1,
                                    isError = Status.Trim() != "" ? true : false,
                                    icvoucherno = tmpRead[0],
                                    idvoucherdate = DateTime.ParseExact(tmpRead[1], "dd/MM/yyyy", new CultureInfo("en-GB")),
                                    icbankcode = tmpRead[2],
                                    icexchange = tmpRead[3],
                                    icbranchcode = tmpRead[4],
                                    icchequeno = tmpRead[5],
                                    inamount = tmpRead[6].Trim() == string.Empty ? 0 : Convert.ToDouble(tmpRead[6]),
                                    icdrcrindicator = tmpRead[7],
                                    iccontraentry = tmpRead[8],
                                    icclientcode = tmpRead[9],
                                    infundamount = tmpRead[10].Trim() == string.Empty ? 0 : Convert.ToDouble(tmpRead[10]),
                                    iccrdrindicator = tmpRead[11],
                                    icnarration1 = " " + tmpRead[12],
                                    icnarration2 = " " + tmpRead[13],
                                    icnarration3 = " " + tmpRead[14],
                                    icnarration4 = " " + tmpRead[15],
                                    icbankreco = tmpRead[16].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[16]),
                                    iccFiller = tmpRead[17],
                                    iccFiller1 = tmpRead[18],
                                    iccFiller2 = tmpRead[19],
                                    iccFiller3 = tmpRead[20],
                                    iccFiller4 = tmpRead[21],
                                    icbounce = tmpRead[22].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[22]),
                                    incFiller5 = tmpRead[23].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[23]),
                                    icproductindicator = tmpRead[24].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[24]),
                                    icentryindicator = tmpRead[25].Trim() == string.Empty ? 1 : Convert.ToInt32(tmpRead[25]),
                                    incFiller6 = Convert.ToString(tmpRead[26].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[26])),
                                    lnSubProductcode = tmpRead[27].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[27]),
                                    ModeofTransfer = tmpRead[28],
                                    icstatus = Status,
                                    SourceUpdated = false,
                                    nPurposecode = Convert.ToInt32(tmpRead[30])
                                }
                             );
                        // icount is read only by the RecReqMIS branch.
                        icount++;
                        // The next line goes through ValidateFileCheck, which refreshes Status for
                        // the next row. A null return ends the loop.
                        lcRead = ValidateFileCheck(sw.ReadLine(), out Status);
                    }
                    else if (lcOptionName == "ImportUtil742")
                    {
                        // Errors are counted the same way as for the payment options: one per line
                        // with a non-empty status.
                        if (Status.Trim() != string.Empty) ErrorCount += 1;

                        // Uses columns 0 to 19. Unlike most numeric columns, the amount in column
                        // 8 has no blank default, so an empty amount throws a FormatException.
                        _ScJvImport.Add(
                                new ScJvImport
                                {
                                    inSelected = Status.Trim() != "" ? 0 : 1,
                                    isError = Status.Trim() != "" ? true : false,
                                    icvoucherno = tmpRead[0],
                                    idvoucherdate = DateTime.ParseExact(tmpRead[1], "dd/MM/yyyy", new CultureInfo("en-GB")),
                                    icexchange = tmpRead[2],
                                    insettlement = string.IsNullOrWhiteSpace(tmpRead[3]) ? 0 : Convert.ToInt32(tmpRead[3]),
                                    icBookTypecode = tmpRead[4],
                                    icbranchcode = tmpRead[5],
                                    icspecialjv = tmpRead[6],
                                    icclientcode = tmpRead[7],
                                    inamount = Convert.ToDouble(tmpRead[8]),
                                    icdrcrindicator = tmpRead[9],
                                    icnarration1 = " " + tmpRead[10],
                                    icnarration2 = " " + tmpRead[11],
                                    icnarration3 = " " + tmpRead[12],
                                    icnarration4 = " " + tmpRead[13],
                                    inentryindicator = string.IsNullOrWhiteSpace(tmpRead[14]) ? 0 : Convert.ToInt32(tmpRead[14]),
                                    inproductcode = string.IsNullOrWhiteSpace(tmpRead[15]) ? 0 : Convert.ToInt32(tmpRead[15]),
                                    insubproductcode = string.IsNullOrWhiteSpace(tmpRead[16]) ? 0 : Convert.ToInt32(tmpRead[16]),
                                    inPrintChrg1 = string.IsNullOrWhiteSpace(tmpRead[17]) ? 0 : Convert.ToInt32(tmpRead[17]),
                                    inPrintChrg2 = string.IsNullOrWhiteSpace(tmpRead[18]) ? 0 : Convert.ToInt32(tmpRead[18]),
                                    inPrintChrg3 = string.IsNullOrWhiteSpace(tmpRead[19]) ? 0 : Convert.ToInt32(tmpRead[19]),
                                    icstatus = Status,
                                    SourceUpdated = false
                                }
                             );
                        // The next line is validated here too, so Status stays paired with lcRead.
                        lcRead = ValidateFileCheck(sw.ReadLine(), out Status);
                    }
                    else if (lcOptionName == "ImportUtil744")
                    {
                        // Receipt rows are always selected, with an empty status, and no per-line
                        // validation is done. Column 26 is parsed as Int64, column 27 is not read,
                        // and columns 28 and 29 are trimmed. Columns 6 and 30 must be numeric.
                        _ScReciptImport.Add(
                            new ScReciptImport
                            {
                                inSelected = Convert.ToInt32("1"),
                                icVoucherNo = tmpRead[0],
                                idVoucherDate = DateTime.ParseExact(tmpRead[1], "dd/MM/yyyy", new CultureInfo("en-GB")),
                                icBankCode = tmpRead[2],
                                icExchange = tmpRead[3],
                                icBranchCode = tmpRead[4],
                                icFiller = tmpRead[5],
                                inAmount = Convert.ToDouble(tmpRead[6]),
                                icdrcrindicator = tmpRead[7],
                                icContraEntry = tmpRead[8],
                                icclientcode = tmpRead[9],
                                inDepositamount = !string.IsNullOrWhiteSpace(tmpRead[10].ToString()) ? Convert.ToDouble(tmpRead[10]) : 0,
                                iccrdrindicator = tmpRead[11],
                                icnarration1 = " " + tmpRead[12],
                                icnarration2 = " " + tmpRead[13],
                                icnarration3 = " " + tmpRead[14],
                                icnarration4 = " " + tmpRead[15],
                                inBankReco = !string.IsNullOrWhiteSpace(tmpRead[16].ToString()) ? Convert.ToInt32(tmpRead[16]) : 0,
                                icFiller2 = tmpRead[17],
                                lcAcBkCode = tmpRead[18],
                                icFiller3 = tmpRead[19],
                                icAccountNumber = tmpRead[20],
                                icReChqNum = tmpRead[21],
                                inChqBounStatus = tmpRead[22].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[22]),
                                inFiller4 = tmpRead[23].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[23]),
                                inProdCode = tmpRead[24].Trim() == string.Empty ? 0 : Convert.ToInt32(tmpRead[24]),
                                inEntryIndicator = tmpRead[25].Trim() == string.Empty ? 1 : Convert.ToInt32(tmpRead[25]),
                                inEntryUID = tmpRead[26].Trim() == string.Empty ? 0 : Convert.ToInt64(tmpRead[26]),
                                icStatus = string.Empty,
                                ModeofTransfer = tmpRead[28].Trim(),
                                cUtrnumber = tmpRead[29].Trim(),
                                SourceUpdated = false,
                                nPurposecode = Convert.ToInt32(tmpRead[30])
                            }
                         );
                        // The next line is read raw, as in the status options.
                        lcRead = sw.ReadLine();
                    }
                } while (lcRead != null && !string.IsNullOrWhiteSpace(lcRead));

                // The busy flag is cleared before binding. Only the RecReqMIS path sets it back to
                // true, once its request is sent.
                IsLoading = false;

                // Ret3sts is never null here. Requiring Count > 0 also keeps the percentage below
                // from dividing by zero.
                if ((lcOptionName == "JournalDrC2792" || lcOptionName == "CashBankPa2796" || lcOptionName == "cashrecadd2794") && Ret3sts != null && Ret3sts.Count > 0)
                {
                    BtnEnableDissable(true, true, true);
                    grdSign.ItemsSource = Ret3sts;
                    ntxtTotalVouchers.Content = Ret3sts.Count();
                    // A voucher is correct when its file exists and it received no CSUCCESS
                    // message.
                    ntxtCorrectVouchers.Content = Ret3sts.Where(x => x.SourceUpdate == true && x.CSUCCESS == null).Count();
                    // Integer arithmetic truncates the percentage. For example, 7 correct out of 9
                    // gives 700 / 9 = 77.
                    ntxtVouchersPer.Content = Convert.ToString((Convert.ToInt32(ntxtCorrectVouchers.Content) * 100) / Convert.ToInt32(ntxtTotalVouchers.Content));

                }
                // The message is shown after the rows are parsed, so flagged rows are still listed
                // with their status.
                if (ErrorCount > 0) MessageHelper.Show("Error has occured While Importing. Please check the status");

                if (lcOptionName == "ImportUtil746" || lcOptionName == "PersonalAd2071")
                {
                    // When IntraDayflag is set, the narrations read from the file are replaced
                    // from narration master templates chosen by each row's mode of transfer.
                    if (IntraDayflag)
                    {
                        for (int ik = 0; ik < _SCPaymentImport.Count; ik++)
                        {
                            // The match is exact and case-sensitive on the trimmed value. A mode
                            // such as "cheque" or "IMPS" matches no case and keeps the narrations
                            // from the file.
                            var ModeOfDeal = _SCPaymentImport[ik].ModeofTransfer.Trim();
                            getNarrationmaster objNM = new getNarrationmaster();
                            switch (ModeOfDeal)
                            {
                                case "Cheque":
                                    // The first template whose PURPOSE equals "PY-Cheque" is used.
                                    // NarrLegend fills each of the four template lines from the
                                    // current row. With no template, the row is left unchanged.
                                    objNM = NarrationMasterTrf.Where(x => x.PURPOSE.Equals("PY-Cheque")).FirstOrDefault();
                                    if (objNM != null)
                                    {
                                        _SCPaymentImport[ik].icnarration1 = NarrLegend(objNM.NARRATION1, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration2 = NarrLegend(objNM.NARRATION2, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration3 = NarrLegend(objNM.NARRATION3, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration4 = NarrLegend(objNM.NARRATION4, _SCPaymentImport[ik]);
                                    }
                                    break;
                                case "Transfer":
                                    // Same as the Cheque case, keyed on "PY-Transfer". RTGS and
                                    // NEFT below follow this pattern with their own keys.
                                    objNM = NarrationMasterTrf.Where(x => x.PURPOSE.Equals("PY-Transfer")).FirstOrDefault();
                                    if (objNM != null)
                                    {
                                        _SCPaymentImport[ik].icnarration1 = NarrLegend(objNM.NARRATION1, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration2 = NarrLegend(objNM.NARRATION2, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration3 = NarrLegend(objNM.NARRATION3, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration4 = NarrLegend(objNM.NARRATION4, _SCPaymentImport[ik]);
                                    }
                                    break;
                                case "RTGS":
                                    objNM = NarrationMasterTrf.Where(x => x.PURPOSE.Equals("PY-RTGS")).FirstOrDefault();
                                    if (objNM != null)
                                    {
                                        _SCPaymentImport[ik].icnarration1 = NarrLegend(objNM.NARRATION1, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration2 = NarrLegend(objNM.NARRATION2, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration3 = NarrLegend(objNM.NARRATION3, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration4 = NarrLegend(objNM.NARRATION4, _SCPaymentImport[ik]);
                                    }
                                    break;
                                case "NEFT":
                                    objNM = NarrationMasterTrf.Where(x => x.PURPOSE.Equals("PY-NEFT")).FirstOrDefault();
                                    if (objNM != null)
                                    {
                                        _SCPaymentImport[ik].icnarration1 = NarrLegend(objNM.NARRATION1, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration2 = NarrLegend(objNM.NARRATION2, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration3 = NarrLegend(objNM.NARRATION3, _SCPaymentImport[ik]);
                                        _SCPaymentImport[ik].icnarration4 = NarrLegend(objNM.NARRATION4, _SCPaymentImport[ik]);
                                    }
                                    break;
                            }
                        }
                        // Both paths bind the same list; the flag only decides whether narrations
                        // were rewritten first.
                        grdPaymentImport.ItemsSource = _SCPaymentImport;
                    }
                    else
                    {
                        grdPaymentImport.ItemsSource = _SCPaymentImport;
                    }

                    // Debit totals inamount and credit totals infundamount over every row,
                    // including flagged ones. "n2" uses the current culture, so sums of 1500 and
                    // 250.5 give "1,750.50" under comma grouping.
                    lcTotalDebit = Convert.ToString(_SCPaymentImport.Sum(SCPaymentImport => SCPaymentImport.inamount).ToString("n2"));
                    lcTotalCredit = Convert.ToString(_SCPaymentImport.Sum(SCPaymentImport => SCPaymentImport.infundamount).ToString("n2"));
                    // Counts distinct voucher numbers, not rows. Rows for V1, V1 and V2 give "2".
                    lcTotalCount = _SCPaymentImport.GroupBy(x => x.icvoucherno).Count().ToString();

                    // The buttons are switched on only when at least one row was parsed. An empty
                    // list switches all three off.
                    if (_SCPaymentImport.Count != 0)
                    {
                        BtnEnableDissable(false, true, true);

                    }
                    else
                    {
                        BtnEnableDissable(false, false, false);
                    }
                }
                else if (lcOptionName == "ImportUtil742")
                {
                    // Journal rows are bound to the same grid that the payment and receipt options
                    // use.
                    grdPaymentImport.ItemsSource = _ScJvImport;

                    // ToUpper makes "dr" and "Dr" count as debit. Rows with any indicator other
                    // than DR or CR are left out of both totals.
                    lcTotalDebit = _ScJvImport.Where(Y => Y.icdrcrindicator.ToUpper() == "DR").Select(x => x.inamount).Sum().ToString("n2");
                    lcTotalCredit = _ScJvImport.Where(Y => Y.icdrcrindicator.ToUpper() == "CR").Select(x => x.inamount).Sum().ToString("n2");
                    lcTotalCount = _ScJvImport.GroupBy(x => x.icvoucherno).Count().ToString();

                    if (_ScJvImport.Count != 0)
                    {
                        BtnEnableDissable(false, true, true);

                    }
                    else
                    {
                        BtnEnableDissable(false, false, false);
                    }

                }
                else if (lcOptionName == "ImportUtil744")
                {

                    // The receipt totals below follow the payment pattern: inAmount as debit,
                    // inDepositamount as credit.
                    grdPaymentImport.ItemsSource = _ScReciptImport;

                    lcTotalDebit = Convert.ToString(_ScReciptImport.Sum(ScReciptImport => ScReciptImport.inAmount).ToString("n2"));
                    lcTotalCredit = Convert.ToString(_ScReciptImport.Sum(ScReciptImport => ScReciptImport.inDepositamount).ToString("n2"));
                    // As for payments, the count is of distinct voucher numbers.
                    lcTotalCount = _ScReciptImport.GroupBy(x => x.icVoucherNo).Count().ToString();

                    if (_ScReciptImport.Count != 0)
                    {
                        BtnEnableDissable(false, true, true);

                    }
                    else
                    {
                        BtnEnableDissable(false, false, false);
                    }

                }
                else if (lcOptionName == "RecReqMIS")
                {
                    // _RecReqMIS is never null after the reset above. It is empty when the file
                    // held only its header line.
                    if (_RecReqMIS != null && _RecReqMIS.Count > 0)
                    {
                        _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                        // The option history call is fire-and-forget, with no completion handler
                        // and a null state.
                        _proxyaddon.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - Receipt Request MIS - Import Click",
                            2220,
                            null
                         );
                        // A new client is created and its completion handler attached on each
                        // import. That handler receives the service result.
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.getRecReqMISCompleted += new EventHandler<getRecReqMISCompletedEventArgs>(mClient_getRecReqMISCompleted);

                        // The list is serialized and then compressed, and only the compressed
                        // bytes are sent.
                        byte[] byteArray = ServerSerialization.Client.Serialize(_RecReqMIS);
                        byte[] compressArray = DeCompressor.GetCompressedByteArray(byteArray);

                        mClient.getRecReqMISAsync(compressArray, null);

                        // The busy flag stays set after this method returns, until the completion
                        // handler runs.
                        IsLoading = true;
                    }
                    else
                    {
                        // Returning here skips the grid label block below, which does not apply to
                        // this option.
                        MessageHelper.Show("No data found for import", "No Data");
                        BtnEnableDissable(true, false, false);
                        return;
                    }
                }

                // Only the options bound to grdPaymentImport reach this block.
                if (lcOptionName != "RecReqMIS" && lcOptionName != "JournalDrC2792" && lcOptionName != "CashBankPa2796" && lcOptionName != "cashrecadd2794")
                {
                    // When PaymentDetermin is false, the user may tick or untick rows in the
                    // inSelected column.
                    if (!PaymentDetermin) grdPaymentImport.Columns["inSelected"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // These labels show the strings computed for the current option above.
                    ntxtTotalVouchers.Content = lcTotalCount;
                    ntxtVoucherCr.Content = lcTotalCredit;
                    ntxtVoucherDr.Content = lcTotalDebit;

                    // Columns are matched by FieldName. The four narration columns and icstatus
                    // get the Tooltip template, and all other columns keep theirs.
                    for (int idisp = 0; idisp < grdPaymentImport.Columns.Count; idisp++)
                    {
                        if (grdPaymentImport.Columns[idisp].FieldName == "icnarration1")
                        {
                            grdPaymentImport.Columns[idisp].DisplayTemplate = (ControlTemplate)this.Resources["Tooltip"];
                        }
                        if (grdPaymentImport.Columns[idisp].FieldName == "icnarration2")
                        {
                            grdPaymentImport.Columns[idisp].DisplayTemplate = (ControlTemplate)this.Resources["Tooltip"];
                        }
                        if (grdPaymentImport.Columns[idisp].FieldName == "icnarration3")
                        {
                            grdPaymentImport.Columns[idisp].DisplayTemplate = (ControlTemplate)this.Resources["Tooltip"];
                        }
                        if (grdPaymentImport.Columns[idisp].FieldName == "icnarration4")
                        {
                            grdPaymentImport.Columns[idisp].DisplayTemplate = (ControlTemplate)this.Resources["Tooltip"];
                        }
                        if (grdPaymentImport.Columns[idisp].FieldName == "icstatus")
                        {
                            grdPaymentImport.Columns[idisp].DisplayTemplate = (ControlTemplate)this.Resources["Tooltip"];
                        }
                    }
                }
            }
            catch (Exception objerror)
            {
                // When a parse error stops the loop, the new lists keep the rows read so far but
                // are not bound to any grid. The busy flag is cleared so the screen does not stay
                // in its loading state.
                IsLoading = false;
                MessageBox.Show(objerror.Message);
            }
        }
    }
}
