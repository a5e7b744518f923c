/*
 * When the focused row of the exchange grid changes, this handler decides which grid columns may
 * be edited for the current OptionName and for whether the row's Nselect flag is set. For some
 * options it also resets row fields that depend on other fields. It then filters the in-memory
 * lists _Foclostab, _DematCDSLTab and _DematNSDLTab by the row's keys, binds the matches to detail
 * grids and retitles their tabs. Column editing is set first and the detail grids are bound
 * afterwards, both from the same row.
 */
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Controls;

namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : BaseControl
    {

        /// <summary>
        /// AllowEditing is a column property, so it applies to every row at once. It is therefore
        /// recomputed each time focus moves, to match the newly focused row.
        /// </summary>
        private void grdImportExchange_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            Model.ExchSpanMarginSC objexch = e.NewItem as Model.ExchSpanMarginSC;
            // When there is no focused row, or the item is not an ExchSpanMarginSC, nothing is
            // changed and the columns keep the state set for the previous row.
            if (objexch == null) return;
            // flg is always True, so in the selected branch it simply enables the listed columns.
            DefaultBoolean flg = DefaultBoolean.True;
            // Only ticked rows get editable columns; the else branch locks the same groups for
            // unticked rows.
            if (objexch.Nselect)
            {
                // At most one branch of this else-if chain runs per call. The brImpindfile2341
                // check further down is a separate if that is evaluated after the chain.
                if (OptionName == "brImpindfile2331" || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2538" || OptionName == "brImpindfile2338" || OptionName == "brImpindfile2442" || OptionName == "braddonpart21786" || OptionName == "brImpindfile2945" || OptionName == "braddonpart22504" || OptionName == "brImportUtil2370" || OptionName == "brexpindfl2361" || OptionName == "brAddonUtili1428" || OptionName == "brImpindfile2539" || OptionName == "brAddonUtili1401" || OptionName == "Importexchangestamp" || OptionName == "brImpindfile2858")
                {
                    gcMargineFile.AllowEditing = flg;
                    // gcMargineFile_1 is changed only for this one option.
                    if (this.OptionName == "brImpindfile2331")
                        gcMargineFile_1.AllowEditing = flg;
                }
                else if (OptionName == "brImpindfile2337")
                {
                    gcApprovedScrip.AllowEditing = gcCollScrip.AllowEditing = gcMargineFile.AllowEditing = flg;
                }
                else if (OptionName == "brexpindfl2367")
                {
                    gcSepratorFile.AllowEditing = gcScripCode.AllowEditing = gcClientCode.AllowEditing = gcIgnoreBrokerage.AllowEditing = flg;
                }
                else if (OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866")
                {
                    gcMutualfundHc.AllowEditing = gcT2TScrips.AllowEditing = gcApprovedhaircut.AllowEditing = gcExchcut.AllowEditing = gcMargineFile.AllowEditing = flg;
                }
                else if (OptionName == "bryearend644")
                {
                    gcUseIntCode.AllowEditing = gcPrevYrLastSett.AllowEditing = flg;
                }
                else if (OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
                {
                    gcUCCcompulsory.AllowEditing = gcEASIFormat.AllowEditing = gcNSDLdpm.AllowEditing = gcCertifSub.AllowEditing = gcTrfReson.AllowEditing = gcPrfxFormat.AllowEditing = gcPhyBatch.AllowEditing = gcExcuDt.AllowEditing = gcOrderby.AllowEditing = gcCDSLsettle.AllowEditing = gcBenAccTrf.AllowEditing = gcSpeedAutoupl.AllowEditing = gcDirCDSLNSDL.AllowEditing = gcClubCommISIN.AllowEditing = gcEntireSeries.AllowEditing = gcClientCode.AllowEditing = gcMargineFile.AllowEditing = flg;
                    // With NENTIRESERIES at 0 the start and end series can be typed in. Otherwise
                    // they are locked and zeroed: for example, NENTIRESERIES 1 with NSTARTSERIES
                    // 100 leaves NSTARTSERIES at 0.
                    if (objexch.NENTIRESERIES == 0)
                    {
                        gcEndSeris.AllowEditing = gcStartSeris.AllowEditing = DefaultBoolean.True;
                    }
                    else
                    {
                        gcEndSeris.AllowEditing = gcStartSeris.AllowEditing = DefaultBoolean.False;
                        objexch.NSTARTSERIES = 0; objexch.NENDSERIES = 0;
                    }
                    // Only reason code 99 allows free text in gcNineReson; any other code locks
                    // the column and empties CNINERESON.
                    if (objexch.NREASONCODE == 99)
                    {
                        gcNineReson.AllowEditing = DefaultBoolean.True;
                    }
                    else
                    {
                        gcNineReson.AllowEditing = DefaultBoolean.False;
                        objexch.CNINERESON = "";
                    }
                    if (!string.IsNullOrEmpty(objexch.CDEPOSITORY))
                    {
                        if (objexch.CDEPOSITORY.Equals("CDSL"))
                        {
                            // For a CDSL row the columns tied to NSDL are locked, and their values
                            // are set to 0 in one chained assignment.
                            gcNSDLdpm.AllowEditing = gcBenAccTrf.AllowEditing = gcSpeedAutoupl.AllowEditing = DefaultBoolean.False;
                            objexch.NNSDLEDPM = objexch.NBENACCTRANSF = objexch.NSPEEDAUTOUPLOAD = 0;
                        }
                        if (objexch.CDEPOSITORY.Equals("NSDL"))
                        {
                            gcCDSLsettle.AllowEditing = gcBenAccTrf.AllowEditing = DefaultBoolean.False;
                            // NCDSLPOCKENBL is cleared only for brexpindfl2346; under
                            // brexpindfl2884 it keeps its value.
                            if (this.OptionName == "brexpindfl2346")
                                objexch.NCDSLPOCKENBL = 0;
                        }
                    }
                }
                else if (OptionName == "brImpindfile2342" || OptionName == "brImpindfile2668")
                {
                    gcExcuDt.AllowEditing = gcMargineFile.AllowEditing = flg;
                }
                if (OptionName == "brImpindfile2341")
                {
                    // Only operation "B" allows the file type and settle format to be chosen. For
                    // brImpindfile2341 the margin-file and mutual-fund columns are enabled in
                    // either case.
                    if (objexch.OPERATION == "B")
                    {
                        gcFileType.AllowEditing = DefaultBoolean.True;
                        gcSettleFormat.AllowEditing = DefaultBoolean.True;
                    }
                    else
                    {
                        gcFileType.AllowEditing = DefaultBoolean.False;
                        gcSettleFormat.AllowEditing = DefaultBoolean.False;
                    }
                    gcMutualfundHc.AllowEditing = gcMargineFile.AllowEditing = DefaultBoolean.True;
                }
            }
            else
            {
                if (OptionName == "brImpindfile2331" || OptionName == "brImpindfile2332" || OptionName == "brImpindfile2538" || OptionName == "brImpindfile2338" || OptionName == "brImpindfile2442" || OptionName == "braddonpart21786" || OptionName == "brImpindfile2945" || OptionName == "braddonpart22504" || OptionName == "brImportUtil2370" || OptionName == "brexpindfl2361" || OptionName == "braddonpart21637" || OptionName == "brImpindfile2539" || OptionName == "brImpindfile2858")
                {
                    gcMargineFile.AllowEditing = DefaultBoolean.False;
                    if (this.OptionName == "brImpindfile2331")
                        gcMargineFile_1.AllowEditing = DefaultBoolean.True;
                }
                else if (OptionName == "brImpindfile2337")
                {
                    gcApprovedScrip.AllowEditing = gcCollScrip.AllowEditing = gcMargineFile.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2367")
                {
                    gcSepratorFile.AllowEditing = gcScripCode.AllowEditing = gcClientCode.AllowEditing = gcIgnoreBrokerage.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866")
                {
                    gcMutualfundHc.AllowEditing = gcT2TScrips.AllowEditing = gcApprovedhaircut.AllowEditing = gcExchcut.AllowEditing = gcMargineFile.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "bryearend644")
                {
                    gcUseIntCode.AllowEditing = gcPrevYrLastSett.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brexpindfl2346" || OptionName == "brexpindfl2884")
                {
                    // For brexpindfl2884 only gcDirCDSLNSDL is enabled here, and the other Demat
                    // columns keep whatever state the previously focused row left them in.
                    if (this.OptionName == "brexpindfl2884")
                    {
                        this.gcDirCDSLNSDL.AllowEditing = DefaultBoolean.True;
                    }
                    else
                    {
                        // Unlike the selected branch, this also locks gcStartSeris and gcEndSeris
                        // directly, without looking at NENTIRESERIES.
                        gcUCCcompulsory.AllowEditing = gcEASIFormat.AllowEditing = gcNSDLdpm.AllowEditing = gcCertifSub.AllowEditing = gcTrfReson.AllowEditing = gcPrfxFormat.AllowEditing = gcPhyBatch.AllowEditing = gcExcuDt.AllowEditing = gcOrderby.AllowEditing = gcCDSLsettle.AllowEditing = gcBenAccTrf.AllowEditing = gcSpeedAutoupl.AllowEditing = gcDirCDSLNSDL.AllowEditing = gcClubCommISIN.AllowEditing = gcEntireSeries.AllowEditing = gcStartSeris.AllowEditing = gcEndSeris.AllowEditing = gcClientCode.AllowEditing = gcMargineFile.AllowEditing = DefaultBoolean.False;
                    }
                }
                else if (OptionName == "brImpindfile2342" || OptionName == "brImpindfile2668")
                {
                    gcExcuDt.AllowEditing = gcMargineFile.AllowEditing = DefaultBoolean.False;
                }
                if (OptionName == "brImpindfile2341")
                {
                    // All four columns are locked whatever OPERATION holds.
                    gcMargineFile.AllowEditing = gcFileType.AllowEditing = gcSettleFormat.AllowEditing = gcMutualfundHc.AllowEditing = DefaultBoolean.False;
                }
            }

            // This runs for both ticked and unticked rows. Close-out rows must match the focused
            // row on segment number, margin date and margin set number.
            if (OptionName == "brexpindfl2367" || OptionName == "brImpindfile2735")
            {
                List<Model.tblFocloseTbl1SC> tblFocloseTbl1List = _Foclostab.Where(exch => exch.NSEGMENTNO == objexch.NSEGMENTNO && exch.DMARGINDATE == objexch.DMARGINDATE && exch.NMARGINSETNO == objexch.NMARGINSETNO).ToList();
                if (tblFocloseTbl1List != null)
                {
                    // The result is copied again with ToList before binding, so the grid gets its
                    // own list. With EXCHCODE "AB" the tab reads "AB Close Out Details".
                    this.grdTabCloseout1.ItemsSource = tblFocloseTbl1List.ToList();
                    this.TabCloseout1.Header = objexch.EXCHCODE + " Close Out Details";
                }
                else
                {
                    this.grdTabCloseout1.ItemsSource = null;
                    this.TabCloseout1.Header = objexch.EXCHCODE + " Close Out Details";
                }
            }
            if (OptionName == "brexpindfl2346")
            {
                // CDSL export rows are matched on margin file, entry date and segment number. Only
                // brexpindfl2346 reaches this code, not brexpindfl2884.
                List<Model.ModDematCDSLTab1> model1 = _DematCDSLTab.Where(exch => exch.ZMARGINFILE == objexch.ZMARGINFILE && exch.ENTRYDATE == objexch.ENTRYDATE && exch.NSEGMENTNO == objexch.NSEGMENTNO).ToList();
                if (model1 != null && model1.Count > 0)
                {
                    // RemoveOld lets the grid regenerate its columns for the new source and drop
                    // the ones left from the earlier binding. BestFitColumns receives the row's
                    // depository before ItemsSource is assigned.
                    this.grid1.AutoGenerateColumns = AutoGenerateColumnsMode.RemoveOld;
                    BestFitColumns(objexch.CDEPOSITORY);
                    this.grid1.ItemsSource = model1;
                    // With EXCHCODE "AB" and VALLAN "X1" the header becomes "AB-X1-Demat Export".
                    this.dxTab.Header = objexch.EXCHCODE + "-" + objexch.VALLAN + "-Demat Export";
                }
                else
                {
                    // When nothing matches, the grid is emptied but the header is still rebuilt
                    // from the current row, so the tab names the focused row rather than the last
                    // one that had data.
                    this.grid1.ItemsSource = null;
                    this.dxTab.Header = objexch.EXCHCODE + "-" + objexch.VALLAN + "-Demat Export";
                }

                // NSDL rows are matched on the same three keys as the CDSL rows.
                List<Model.ModDematNSDLTab1> model2 = _DematNSDLTab.Where(exch => exch.ZMARGINFILE == objexch.ZMARGINFILE && exch.ENTRYDATE == objexch.ENTRYDATE && exch.NSEGMENTNO == objexch.NSEGMENTNO).ToList();
                if (model2 != null && model2.Count > 0)
                {
                    this.grid2.AutoGenerateColumns = AutoGenerateColumnsMode.RemoveOld;
                    this.grid2.ItemsSource = model2;
                    this.tabItemDNSDL.Header = objexch.EXCHCODE + "-" + objexch.VALLAN + "-Demat NSDL";
                    // grid2 is set as the tab's content on every non-empty match.
                    this.tabItemDNSDL.Content = this.grid2;
                }
                else
                {
                    // On no match only the source and header change; the tab's Content is left as
                    // it was.
                    this.grid2.ItemsSource = null;
                    this.tabItemDNSDL.Header = objexch.EXCHCODE + "-" + objexch.VALLAN + "-Demat NSDL";
                }
            }
        }
       
    }
}
