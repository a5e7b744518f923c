/*
 * Imports corporate-benefit allocation rows from text files and clears the allocation screen, with
 * the active option in tcOption deciding the behaviour throughout. ImportClick logs an
 * option-history call, lets the user pick files and parses every line after the first of each
 * file. Depending on the option and file format, those lines become liquid-bees rows, scrip rows,
 * or share totals written into matching _Benidlist entries; the results are then bound to
 * grConScrip and grConDpDetails. ClearClick asks for confirmation under a caption chosen by
 * tcOption and then calls ClearData. ClearData resets inputs, grids, dates, book types and
 * per-option controls, and zeroes the share figures in _Benidlist.
 */
#region NameSpaces...
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.ServiceModel;
using AppControls;
using Microsoft.Win32;
using System.Reflection;
using FenraTo.LDErrorWriter;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using FenraTo.AddonProxy;
using DevExpress.Xpf.NavBar;
using DevExpress.XtraPrinting;
using DevExpress.Utils;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using System.IO;
using DevExpress.XtraPrintingLinks;
#endregion

namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        private void ImportClick()
        {
            try
            {
                // A new service client is created on every click and the history call is fired
                // asynchronously without waiting; only these four options log anything, so other
                // options such as brCorporateB1560 import without a history entry.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if(tcOption.Equals("brCorporateB2519"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Liquid Bees Allocation - Import Click", 2519);
                if (tcOption.Equals("brCorporateB1306"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Bonus Allocation - Import Click", 1306);
                if (tcOption.Equals("brCorporateB1308"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Right Allocation - Import Click", 1308);
                if (tcOption.Equals("brCorporateB1310"))
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Corporate Benefits - Split Shares - Import Click", 1310);

                // The filter accepts any extension, and Multiselect lets several files be chosen;
                // they are read one after another into the same lists.
                var btnFileNameclick = new OpenFileDialog
                {
                    Filter = "(*.*)|*.*",
                    Multiselect = true
                };
                // Cancelling the dialog returns false and skips the whole import, leaving the
                // grids as they were.
                if ((bool)btnFileNameclick.ShowDialog())
                {
                    lbScripimport = true;
                    IsLoading = true;
                    // Both import lists are recreated on each import, so earlier imports are
                    // discarded, but _Benidlist is kept and only has matching entries overwritten.
                    _ImportScripcode = new List<ScripDataSC>();
                    _ImportLiqScrip = new List<LiquidBeesSc>();
                    if (tcOption.Equals("brCorporateB2519"))
                    {
                        foreach (Stream stream in btnFileNameclick.OpenFiles())
                        {
                            var text = stream;
                            var file = new StreamReader(text);
                            // The split uses each character of Environment.NewLine as a separator
                            // with RemoveEmptyEntries, so CR, LF or CRLF endings all yield one
                            // entry per non-blank line.
                            var readContents = file.ReadToEnd().Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries).ToArray();
                            file.Close();
                            // The loop starts at 1 because the first line of every file is treated
                            // as a header.
                            for (var iLoop = 1; iLoop < readContents.Count(); iLoop++)
                            {
                                // The field count checked below is the raw number of
                                // comma-separated pieces in the line.
                                var values = readContents[iLoop].Split(new[] { ',' });
                                // Exactly 8 fields are required, and the seventh (index 6) is not
                                // read. Any other count stops the whole import. Rows already added
                                // remain in _ImportLiqScrip, but they are not bound, because the
                                // return comes before the grid assignment.
                                if (values.Count() == 8)
                                {
                                    if (values.Count() > 0)
                                    {
                                        // Dates and numbers go through Convert using the current
                                        // culture. A value that fails to convert throws into the
                                        // catch block, which logs the error without showing a
                                        // message.
                                        _ImportLiqScrip.Add(new LiquidBeesSc
                                        {
                                            dDivdate = Convert.ToDateTime(values[0]),
                                            dBenPosdt = Convert.ToDateTime(values[1]),
                                            cBENdpid = Convert.ToString(values[2]),
                                            cBendpcode = Convert.ToString(values[3]),
                                            cBENname = Convert.ToString(values[4]),
                                            nBenpos = Convert.ToDouble(values[5]),
                                            nDivrate = Convert.ToDouble(values[7])
                                        });
                                    }
                                }
                                else
                                {
                                    MessageHelper.Show("Invalid File for Scrip and Beneficiary Position Import", "Import");
                                    IsLoading = false;
                                    return;
                                }
                            }
                        }
                    }
                    else
                    {
                        foreach (Stream stream in btnFileNameclick.OpenFiles())
                        {
                            var text = stream;
                            var file = new StreamReader(text);
                            var readContents = file.ReadToEnd().Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries).ToArray();
                            file.Close();
                            for (var iLoop = 1; iLoop < readContents.Count(); iLoop++)
                            {
                                var values = readContents[iLoop].Split(new[] { ',' });
                                // The format combo text selects the parser. Any text other than
                                // these two values reads the files but uses none of the rows.
                                if (cboFileformat.Text == "Vidal")
                                {
                                    // A three-field line holds DP id, DP code and total shares.
                                    // The first _Benidlist entry whose trimmed id and code both
                                    // match gets the total; lines with no match are ignored.
                                    if (values.Count() < 11 && values.Count() == 3)
                                    {
                                        foreach (var o in _Benidlist)
                                        {
                                            if (Convert.ToString(values[0]).Trim().Equals(o.CBENDPID.Trim()) &&
                                                Convert.ToString(values[1]).Trim().Equals(o.CBENDPCODE.Trim()))
                                            {
                                                o.NTOTALSHARES = Convert.ToDouble(values[2]); break;
                                            }
                                        }
                                    }
                                    else if (values.Count() < 11 && values.Count() != 3)
                                    {
                                        // Field counts below 11 other than 3 abort the import.
                                        // Counts of 11 or more fall to the else branch, where only
                                        // exactly 11 produce a row and longer lines are skipped
                                        // silently.
                                        MessageHelper.Show("Invalid File for Scrip Import", "Import");
                                        IsLoading = false;
                                        return;
                                    }
                                    else
                                    {
                                        if (values.Count() > 0)
                                        {
                                            if (values.Count() == 11)
                                            {
                                                // The ISIN is trimmed and upper-cased. Fields 4, 7
                                                // and 8 give the validity date and the ratio pair,
                                                // with the ratios parsed as whole numbers.
                                                _ImportScripcode.Add(new ScripDataSC
                                                {
                                                    CISINCODE = values[0] == "" ? "" : Convert.ToString(values[0].Trim()).ToUpperInvariant(),
                                                    CALLOC = Convert.ToString(values[1]),
                                                    tdValiduptodt = Convert.ToDateTime(values[4]),
                                                    NSTARTRATIO = Convert.ToInt64(values[7]),
                                                    NENDRATIO = Convert.ToInt64(values[8])
                                                });
                                            }
                                        }
                                    }
                                }
                                else if (cboFileformat.Text == "BSE Site")
                                {
                                    // Lines without 11 fields are skipped with no message. After
                                    // each line the grid is switched to show the symbol column and
                                    // hide the ISIN and scrip code columns.
                                    if (values.Count() > 0)
                                    {
                                        if (values.Count() == 11)
                                        {
                                            // Only lines whose fifth field contains "Bonus issue"
                                            // become rows; all other corporate actions in the file
                                            // are ignored.
                                            if (values[4].IndexOf("Bonus issue") >= 0)
                                            {
                                                // The ratio is read as the single character on each
                                                // side of the first colon. For "Bonus issue 1:2"
                                                // this gives NSTARTRATIO 1 and NENDRATIO 2. Without
                                                // a colon the index is -1, Substring throws, and the
                                                // catch block handles it.
                                                int valueOT = values[4].IndexOf(":");
                                                _ImportScripcode.Add(new ScripDataSC
                                                {
                                                    CALLOC = Convert.ToString(values[0]),
                                                    CSYMBOL = Convert.ToString(values[1]),
                                                    CSCRIPNAME = Convert.ToString(values[2]),
                                                    tdValiduptodt = Convert.ToDateTime(values[5]),
                                                    NSTARTRATIO = Convert.ToDouble(Convert.ToString(values[4]).Substring(valueOT - 1, 1)),
                                                    NENDRATIO =
                                                        Convert.ToDouble(Convert.ToString(values[4]).Substring(valueOT + 1, 1))
                                                });
                                            }
                                        }
                                    }
                                    (grConScrip.Columns["CSYMBOL"]).Visible = true;
                                    (grConScrip.Columns["CISINCODE"]).Visible = false;
                                    (grConScrip.Columns["CSCRIPCODE"]).Visible = false;
                                }
                            }
                        }
                    }

                    // IsLoading must be reset on every exit path; the early returns and the catch
                    // block each clear it themselves.
                    IsLoading = false;
                    if (tcOption.Equals("brCorporateB2519"))
                    {
                        // The liquid-bees list is bound even when empty, so a file containing only
                        // a header clears the grid.
                        grConScrip.ItemsSource = _ImportLiqScrip;
                    }
                    else
                    {
                        // The scrip grid is rebound only when rows were found; otherwise it keeps
                        // whatever it showed before.
                        if (_ImportScripcode.Count() > 0)
                        {
                            grConScrip.ItemsSource = _ImportScripcode;
                        }
                    }
                    // Rebinding makes share totals updated from a Vidal file appear in the DP
                    // details grid.
                    if (_Benidlist.Count() > 0)
                    {
                        grConDpDetails.ItemsSource = _Benidlist;
                    }
                    // This message is shown whenever parsing finishes without an early return or
                    // exception, even if no rows were imported.
                    MessageHelper.Show("Scrip File import completed", "Import");
                }
            }
            catch (Exception ex)
            {
                // On failure the user sees no message, and lbScripimport stays true from the start
                // of the import.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ClearClick()
        {
            // The caption depends on the option; an option not listed here leaves the confirmation
            // caption empty.
            string message = string.Empty;
            if (tcOption.Equals("brCorporateB1306"))
            {
                message = "Bonus Shares Allocation";
            }
            else if (tcOption.Equals("brCorporateB1308"))
            {
                message = "Rights Shares Allocation";
            }
            else if (tcOption.Equals("brCorporateB1310"))
            {
                message = "Holding Split Details";
            }
            else if (tcOption.Equals("brCorporateB1560"))
            {
                message = "Company De-Merger";
            }
            else if (tcOption.Equals("brCorporateB2519"))
            {
                message = "Liquid Bees";
            }

            // Nothing is cleared unless the user answers Yes.
            var res = MessageHelper.Show("Do you want to Clear the Details? ", message, MsgBoxBtnType.YesNo);
            if (res == ErrorWindow.Result.Yes)
            { ClearData(); }
        }

        /// <summary>
        /// Turns on the shortcut-key display and always reports the key as handled by returning
        /// true.
        /// </summary>
        bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ClearData()
        {
            // Chained assignments set every listed text box to empty in one statement.
            ntxtBonusRatio2.Text = ntxtBonusRatio.Text = string.Empty;
            ntxtTotalSharesinBenAc1.Text = ntxtTotalSharesAllocated1.Text = ntxtTotalSharesinBenAc.Text = ntxtTotalSharesAllocated.Text = string.Empty;
            grConBonusAllocated.ItemsSource = null;
            grConScrip.ItemsSource = null;
            // The main allocation list is replaced with an empty list instead of being cleared, so
            // code holding the old instance keeps its contents.
            _Maincllist = new List<BonusallocationSC>();
            // Beneficiary entries are kept, but their imported and allocated share counts are
            // zeroed for the next run.
            foreach (var o in _Benidlist)
            { o.NTOTALSHARES = 0; o.NDPALLOCATEDSHARES = 0; }
            // All three dates reset to the current date and time.
            dtxtDate.EditValue = dtTransactionDate.EditValue = dtxtEntryDate.EditValue = DateTime.Now;
            // The exchange book-type combos get a blank selection and lose their item sources, so
            // they must be repopulated before use.
            cboExchangeBooktype.SelectedItem = " ";
            cboExchangeBooktype.ItemsSource = null;
            cboExchangeBooktypeFudedestock.SelectedItem = " ";
            cboExchangeBooktypeFudedestock.ItemsSource = null;
            // The book types fall back to the first entry of their lists, or to null when a list
            // is empty.
            cboTransBooktype.SelectedItem = _TranBooktype.FirstOrDefault();
            cboPOATransBooktype.SelectedItem = _POATranBooktype.FirstOrDefault();
            // Option-specific fields are reset after the shared ones, so only the controls used by
            // the active option are touched.
            if (tcOption.Equals("brCorporateB1306"))
            {
                ntxtBonusRate.Text = "0";
                chkAllocatebyQty.IsChecked = false;
                chkPOAstock.IsChecked = false;
                dtPOADate.EditValue = dtStartDate.EditValue = dtEndDate.EditValue = DateTime.Now;
                chkPoolac.IsChecked = false;
            }
            else if (tcOption.Equals("brCorporateB1308"))
            {
                ntxtRightsRate.Text = "0";
                // The POA book type is reset here again for the rights option, with the same value
                // as the shared reset above.
                cboPOATransBooktype.SelectedItem = _POATranBooktype.FirstOrDefault();
                chkPOAstock.IsChecked = false;
                dtPOADate.EditValue = DateTime.Now;
            }
            else if (tcOption.Equals("brCorporateB1310"))
            {
                chkPOAstock.IsChecked = false;
                dtPOADate.EditValue = dtStartDate.EditValue = dtEndDate.EditValue = DateTime.Now;
                ctxtNewScripCode.Text = ctxtOfficeAccount.Text = ctxtNewScripName.Text = ctxtSecurityISINCOde.Text = string.Empty;
                nchkAvoidfrac.IsChecked = false;
            }
            else if (tcOption.Equals("brCorporateB1560"))
            {
                nchkMainCompClose.IsChecked = true;
                // For the de-merger option the grid's scrip code, ratio and valuation columns
                // become editable again.
                grColScripCode.AllowEditing = grColStartRatio.AllowEditing = grColEndRatio.AllowEditing = grColValuation.AllowEditing = DefaultBoolean.True;
            }
            // Button and control enablement is reapplied with fixed flags once the data has been
            // reset.
            EnableDisablebuttons(true, false, false, true, true);
            EnableDisableControl(true);
        }
    }
}
