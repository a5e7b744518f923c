/*
 * Keeps the ImportExchange grid's column editability in step with the edited row's tick box and
 * the screen's OptionName, and clears fields that depend on a value that changed. Ticking a row
 * locks that option's file and setting columns, and unticking opens them again. A few per-option
 * rules can reopen, hide or reset more columns, and some call FindSampleFiles or copy a group code
 * from _loBooktype. For some options, a client-code edit starts an asynchronous master lookup on
 * the shared mClientDt or loData client and sets IsLoading. Its reply arrives in the class's
 * completed handlers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.ServiceModel;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using TalteTra;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.SystemSupport.ImportDataFile
{
    /// <summary>
    /// UserControl for importing exchange data files.
    /// Provides functionality to manage and process various exchange-related data imports.
    /// </summary>
    public partial class ImportExchange : BaseControl
    {
        /// <summary>
        /// Handles cell value changed event of the grid.
        /// Manages enabling/disabling of certain columns based on the selected import type 
        /// and triggers additional processing such as finding sample files or updating group code.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">Event arguments containing cell change details.</param>
        private void tblImportExchange_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Every later check reads e.Column.FieldName or e.Column.Name, so a change that
            // carries no column is dropped here.
            if (e.Column == null)
                return;
            // Only exchange rows are handled. The pattern variable selectedScrip is read and
            // written in every branch below, including the block after the tick branches.
            if (!(e.Row is ExchSpanMarginSC selectedScrip))
                return;

            // The branch follows the row's current tick state, not the column that changed, so
            // editing any cell of a ticked row applies the locks again. AllowEditing belongs to
            // the column, so the row edited last decides editability for every row in the grid.
            if (selectedScrip.Nselect)
            {
                // For these options, the margin-file column is the main setting the tick controls.
                if (OptionName == "brImpindfile2331"
                 || OptionName == "brImpindfile2332"
                 || OptionName == "brImpindfile2538"
                 || OptionName == "brImpindfile2338"
                 || OptionName == "brImpindfile2442"
                 || OptionName == "brAddonUtili1401"
                 || OptionName == "brImportUtil2370"
                 || OptionName == "brexpindfl2361"
                 || OptionName == "braddonpart21637"
                 || OptionName == "brAddonUtili1428"
                 || OptionName == "braddonpart21786"
                 || OptionName == "brImpindfile2945"
                 || OptionName == "braddonpart22504"
                 || OptionName == "brImpindfile2539"
                 || OptionName == "Importexchangestamp"
                 || OptionName == "brImpindfile2858")
                {
                    gcMargineFile.AllowEditing = DefaultBoolean.False;

                    // gcMargineFile_1 is set to False in both tick states for this option.
                    if (OptionName == "brImpindfile2331")
                        gcMargineFile_1.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brImpindfile2342"
                       || OptionName == "brImpindfile2668")
                {
                    // The chained assignment gives both columns the same value.
                    gcMargineFile.AllowEditing = gcExcuDt.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brImpindfile2337")
                {
                    gcMargineFile.AllowEditing = gcApprovedScrip.AllowEditing = gcCollScrip.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2367"
                      || OptionName == "brImpindfile2668")
                {
                    // Ticking locks the separator, brokerage, client and scrip columns but opens
                    // the member-code column.
                    gcSepratorFile.AllowEditing = gcIgnoreBrokerage.AllowEditing = gcClientCode.AllowEditing = gcScripCode.AllowEditing = DefaultBoolean.False;
                    colMemberCode.AllowEditing = DefaultBoolean.True;

                    // For a row that is not a main member, member code is locked again when the
                    // lookup's list has entries. An empty list shows the message and returns
                    // before the sample-file and client-code steps below. The cast throws
                    // InvalidCastException if ItemsSource holds another type.
                    if (selectedScrip.cMainmember == "N")
                    {
                        if (((List<ModSettleExchMast>)((LookUpEditSettings)colMemberCode.EditSettings).ItemsSource).Count() > 0)
                        {
                            colMemberCode.AllowEditing = DefaultBoolean.False;
                        }
                        else
                        {
                            MessageHelper.Show("Member code does not exist in Client Master");
                            return;
                        }
                    }
                }
                else if (OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866")
                {
                    gcMargineFile.AllowEditing = gcExchcut.AllowEditing = gcApprovedhaircut.AllowEditing = gcT2TScrips.AllowEditing = gcMutualfundHc.AllowEditing = gcNiftyScrip.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
                {
                    // The stock-holding column changes only when the tick column itself fired:
                    // brexpindfl2884 locks it and brexpindfl2346 opens it. Edits to other columns
                    // leave it as it was.
                    if (OptionName == "brexpindfl2884")
                    {
                        if (e.Column.FieldName == "Nselect")
                            gcStocHold.AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        if (e.Column.FieldName == "Nselect")
                            gcStocHold.AllowEditing = DefaultBoolean.True;
                    }

                    // Ticking locks the whole set of depository columns. The checks below may
                    // reopen some of them, depending on the row's values.
                    gcMargineFile.AllowEditing = gcClientCode.AllowEditing = gcEntireSeries.AllowEditing = gcClubCommISIN.AllowEditing = gcDirCDSLNSDL.AllowEditing = gcSpeedAutoupl.AllowEditing = gcBenAccTrf.AllowEditing = gcCDSLsettle.AllowEditing = gcOrderby.AllowEditing = gcExcuDt.AllowEditing = gcPhyBatch.AllowEditing = gcPrfxFormat.AllowEditing = gcTrfReson.AllowEditing = gcCertifSub.AllowEditing = gcNSDLdpm.AllowEditing = gcEASIFormat.AllowEditing = gcUCCcompulsory.AllowEditing = DefaultBoolean.False;

                    // An NENTIRESERIES of 0 keeps both series columns locked. Any other value
                    // opens them and resets them, so a row with series 5 to 9 and NENTIRESERIES 1
                    // ends with 0 and 0.
                    if (selectedScrip.NENTIRESERIES == 0)
                    {
                        gcStartSeris.AllowEditing = gcEndSeris.AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        gcStartSeris.AllowEditing = gcEndSeris.AllowEditing = DefaultBoolean.True;
                        selectedScrip.NSTARTSERIES = 0;
                        selectedScrip.NENDSERIES = 0;
                    }

                    // Reason code 99 locks the ninth-reason column. Any other code opens it and
                    // clears CNINERESON.
                    if (selectedScrip.NREASONCODE == 99)
                    {
                        gcNineReson.AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        gcNineReson.AllowEditing = DefaultBoolean.True;
                        selectedScrip.CNINERESON = string.Empty;
                    }

                    // The empty check runs before Equals so a null depository is never
                    // dereferenced. Equals is case-sensitive, so "cdsl" matches neither branch.
                    // For CDSL, three columns reopen and the chained assignment zeroes their three
                    // flags.
                    if (!string.IsNullOrEmpty(selectedScrip.CDEPOSITORY) && selectedScrip.CDEPOSITORY.Equals("CDSL"))
                    {
                        gcSpeedAutoupl.AllowEditing = gcBenAccTrf.AllowEditing = gcNSDLdpm.AllowEditing = DefaultBoolean.True;
                        selectedScrip.NSPEEDAUTOUPLOAD = selectedScrip.NBENACCTRANSF = selectedScrip.NNSDLEDPM = 0;
                    }

                    if (!string.IsNullOrEmpty(selectedScrip.CDEPOSITORY) && selectedScrip.CDEPOSITORY.Equals("NSDL"))
                    {
                        gcCDSLsettle.AllowEditing = gcBenAccTrf.AllowEditing = DefaultBoolean.True;

                        if (selectedScrip.NDIRECTCDSLNSDL == 1 || selectedScrip.NSTOCKHOLTRANS == 1 || selectedScrip.NSPEEDAUTOUPLOAD == 1)
                            gcBenAccTrf.AllowEditing = DefaultBoolean.False;

                        // The CDSL pocket flag is reset only for brexpindfl2346, not for
                        // brexpindfl2884.
                        if (OptionName == "brexpindfl2346")
                            selectedScrip.NCDSLPOCKENBL = 0;
                    }
                }

                // Runs after the chain above and independently of it. Operation "B" locks file
                // type and settle format, "XC" shows the book-type column and locks it, and any
                // other operation opens the first two.
                if (OptionName == "brImpindfile2341")
                {
                    if (selectedScrip.OPERATION == "B")
                    {
                        gcFileType.AllowEditing = DefaultBoolean.False;
                        gcSettleFormat.AllowEditing = DefaultBoolean.False;
                    }
                    else if (selectedScrip.OPERATION == "XC")
                    {
                        // Nothing in this handler hides the book-type column again, so it stays
                        // visible after unticking.
                        gcBookType.Visible = true;
                        gcBookType.AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        gcFileType.AllowEditing = DefaultBoolean.True;
                        gcSettleFormat.AllowEditing = DefaultBoolean.True;
                    }

                    // The mutual-fund haircut column stays open only when the operation is "XC".
                    if (selectedScrip.OPERATION != "XC")
                    {
                        gcMutualfundHc.AllowEditing = DefaultBoolean.False;
                    }

                    gcMargineFile.AllowEditing = DefaultBoolean.False;

                    // A book-type name typed into GROUPNAME is matched exactly against
                    // _loBooktype, and the first match's GroupCode is copied. With no match,
                    // GROUPCODE stays as it was. The row written is the grid's SelectedItem, which
                    // is read separately from e.Row.
                    if (e.Column.FieldName == "GROUPNAME")
                    {
                        if (e.Value != null && !string.IsNullOrWhiteSpace(e.Value.ToString()))
                        {
                            string tcBooktype = e.Value.ToString();

                            var objScrip = grdImportExchange.SelectedItem as ExchSpanMarginSC;
                            List<Booktype> loBoockType = _loBooktype.Where(x => x.BookType == tcBooktype).ToList();
                            if (loBoockType.Count > 0)
                            {
                                objScrip.GROUPCODE = loBoockType[0].GroupCode;
                            }
                        }
                    }
                }

                // Sample files are searched again when the tick changes for three options, or when
                // the gcSampleFile field changes for six. Because the arms are else-if, there is
                // at most one search per change.
                if (e.Column.FieldName == "Nselect" && OptionName == "brImpindfile2331")
                {
                    FindSampleFiles();
                }
                else if (e.Column.FieldName == "Nselect" && OptionName == "brImpindfile2858")
                {
                    FindSampleFiles();
                }
                else if (e.Column.FieldName == "Nselect" && OptionName == "brImpindfile2341")
                {
                    FindSampleFiles();
                }
                else if (e.Column.FieldName == "gcSampleFile" && (OptionName == "brImpindfile2341" || OptionName == "brImpindfile2342" || OptionName == "brImpindfile2442" || OptionName == "brImpindfile2538" || OptionName == "brImpindfile2539" || OptionName == "brImpindfile2735"))
                {
                    FindSampleFiles();
                }
            }
            else
            {
                // Mirrors the ticked branch by opening the columns it locked. This list lacks
                // brAddonUtili1401, brAddonUtili1428, braddonpart21786 and brImpindfile2945, so
                // unticking leaves their margin-file column as it was last set.
                if (OptionName == "brImpindfile2331"
                 || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2538"
                 || OptionName == "brImpindfile2338" || OptionName == "brImpindfile2442"
                 || OptionName == "brImportUtil2370" || OptionName == "brexpindfl2361"
                 || OptionName == "braddonpart21637" || OptionName == "braddonpart22504"
                 || OptionName == "brImpindfile2539" || OptionName == "Importexchangestamp"
                 || OptionName == "brImpindfile2858")
                {
                    gcMargineFile.AllowEditing = DefaultBoolean.True;

                    if (OptionName == "brImpindfile2331")
                        gcMargineFile_1.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brImpindfile2342" || OptionName == "brImpindfile2668")
                {
                    gcMargineFile.AllowEditing = gcExcuDt.AllowEditing = DefaultBoolean.True;
                }
                else if (OptionName == "brImpindfile2337")
                {
                    gcMargineFile.AllowEditing = gcApprovedScrip.AllowEditing = gcCollScrip.AllowEditing = DefaultBoolean.True;
                }
                else if (OptionName == "brexpindfl2367")
                {
                    // Only the four columns are reopened here. Member code keeps whatever the
                    // ticked branch left.
                    gcSepratorFile.AllowEditing = gcIgnoreBrokerage.AllowEditing = gcClientCode.AllowEditing = gcScripCode.AllowEditing = DefaultBoolean.True;
                }
                else if (OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866")
                {
                    // gcNiftyScrip is locked on ticking but is not among the columns reopened
                    // here.
                    gcMargineFile.AllowEditing = gcExchcut.AllowEditing = gcApprovedhaircut.AllowEditing = gcT2TScrips.AllowEditing = gcMutualfundHc.AllowEditing = DefaultBoolean.True;
                }
                else if (OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
                {
                    // Opens the depository set again. Stock holding, the series columns and the
                    // ninth-reason column keep their last state.
                    gcMargineFile.AllowEditing = gcClientCode.AllowEditing = gcEntireSeries.AllowEditing = gcClubCommISIN.AllowEditing = gcDirCDSLNSDL.AllowEditing = gcSpeedAutoupl.AllowEditing = gcBenAccTrf.AllowEditing = gcCDSLsettle.AllowEditing = gcOrderby.AllowEditing = gcExcuDt.AllowEditing = gcPhyBatch.AllowEditing = gcPrfxFormat.AllowEditing = gcTrfReson.AllowEditing = gcCertifSub.AllowEditing = gcNSDLdpm.AllowEditing = gcEASIFormat.AllowEditing = gcUCCcompulsory.AllowEditing = DefaultBoolean.True;
                }

                if (OptionName == "brImpindfile2341")
                {
                    // Opens all five columns for brImpindfile2341, but the book-type column's
                    // visibility is not changed.
                    gcBookType.AllowEditing = DefaultBoolean.True;
                    gcMargineFile.AllowEditing = DefaultBoolean.True;
                    gcFileType.AllowEditing = DefaultBoolean.True;
                    gcSettleFormat.AllowEditing = DefaultBoolean.True;
                    gcMutualfundHc.AllowEditing = DefaultBoolean.True;
                }
            }

            // Runs for ticked and unticked rows alike, and at most one arm applies. These arms
            // match on the column's Name, while the earlier checks use FieldName. On a ticked row,
            // NMUTUALFUNDHC 1 locks the valuation factor, and 0 opens it and zeroes NVALUFACTR.
            if (e.Column.Name == "gcMutualfundHc"
                && selectedScrip.Nselect && selectedScrip.NMUTUALFUNDHC.Equals(1)
                && !(OptionName == "brImpindfile2333"))
            {
                gcValFact.AllowEditing = DefaultBoolean.False;
            }
            else if (e.Column.Name == "gcMutualfundHc"
                     && selectedScrip.Nselect && selectedScrip.NMUTUALFUNDHC.Equals(0)
                     && !(OptionName == "brImpindfile2333"))
            {
                gcValFact.AllowEditing = DefaultBoolean.True;
                selectedScrip.NVALUFACTR = 0;
            }
            else if (e.Column.Name == "gcClientCode"
                     && !string.IsNullOrWhiteSpace(selectedScrip.COOWNCODE) &&
                     (OptionName == "brexpindfl2367" ||
                      OptionName == "brexpindfl2346" ||
                      OptionName == "brexpindfl2884")
                )
            {
                // Each lookup creates a fresh client, subscribes its handler and sets IsLoading.
                // The code is trimmed and single quotes are doubled before going into the filter,
                // so O'Neil is sent as O''Neil.
                if (OptionName == "brexpindfl2367")
                {
                    mClientDt = ServiceFactory.CreateMasterClient();
                    mClientDt.GetMainClientCompleted += mClient_GetMainClientCompleted;
                    mClientDt.GetMainClientAsync(" and oowncode='" + selectedScrip.COOWNCODE.Trim().Replace("'", "''") + "' ", "ClientLost");
                    IsLoading = true;
                }
                else if (OptionName == "brexpindfl2346")
                {
                    // The focused row handle is stored in the shared rowhandle field before the
                    // asynchronous call, so it is in place before the reply arrives.
                    // brexpindfl2367 does not set it.
                    rowhandle = grdImportExchange.View.FocusedRowHandle;
                    mClientDt = ServiceFactory.CreateMasterClient();
                    mClientDt.GetDiectDPmasterCompleted += mClientDt_GetDiectDPmasterCompleted;
                    mClientDt.GetDiectDPmasterAsync(" and tblDpmaster.cdpcode = '" + selectedScrip.COOWNCODE.Trim().Replace("'", "''") + "' ", "DpLost");
                    IsLoading = true;
                }
                else if (OptionName == "brexpindfl2884")
                {
                    rowhandle = grdImportExchange.View.FocusedRowHandle;
                    loData = ServiceFactory.CreateDayToDayClient();
                    loData.GetmasterCompleted += loData_GetmasterCompleted;
                    // tcMainstring is passed unchanged as the first argument, ahead of the pledgee
                    // filter built from the trimmed, quote-doubled code.
                    loData.GetmasterAsync(tcMainstring, " and tblpledgeemst.CDPID = '" + selectedScrip.COOWNCODE.Trim().Replace("'", "''") +
                                                        "' ", "DpLost");
                    IsLoading = true;
                }
            }
            else if (e.Column.Name == "gcClientCode" && string.IsNullOrWhiteSpace(selectedScrip.COOWNCODE) && (OptionName == "brexpindfl2367" ||
                                                                                                                OptionName == "brexpindfl2346" ||
                                                                                                                OptionName == "brexpindfl2884"))
            {
                // Clearing the client code blanks the account and depository fields that depend on
                // it.
                selectedScrip.FIBSACCT = string.Empty;
                selectedScrip.CDEPOSITORY = string.Empty;
            }
            else if (e.Column.Name == "gcScripCode" && !string.IsNullOrWhiteSpace(selectedScrip.CSCRIPCODE) && OptionName == "brexpindfl2367")
            {
                // For brexpindfl2367, a filled scrip code ends the handler with no change.
                return;
            }
            else if (e.Column.Name == "gcScripCode" && string.IsNullOrWhiteSpace(selectedScrip.CSCRIPCODE) && OptionName == "brexpindfl2367")
            {
                // Clearing the scrip code also blanks the scrip name.
                selectedScrip.CSCRIPNAME = string.Empty;
            }
            else if (OptionName == "bryearend644")
            {
                // bryearend644 reaches this arm only when no arm above matched, and then both
                // columns are locked whatever the tick state.
                gcPrevYrLastSett.AllowEditing = gcUseIntCode.AllowEditing = DefaultBoolean.False;
            }
        }
    }
}
