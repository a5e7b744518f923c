/*
 * Loads exchange rows from two asynchronous service replies into the grdBasketBreakup grid and
 * gives the screen its title and first focus target. The transaction-date handler unpacks the
 * reply, then branches on OptionName: it either binds the server rows as they are or copies them
 * into new rows dated from the dtTransaction editor. For some options it then reopens stored files
 * through the grid's button handlers. The _ExchSpanMar member holds the rows the grid is bound to,
 * and both handlers replace it. GetTitle maps the same OptionName values to tab headers.
 */
using AppControls;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Windows.Controls;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using DevExpress.Mvvm.Native;
using System.Diagnostics;
using DevExpress.Data.Extensions;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using System.Collections.Concurrent;
using DevExpress.Xpf.Grid;
using DevExpress.Printing;
using DevExpress.XtraReports.UI;
using System.Data;

namespace FenraTo.GeneralUtilities
{
    /// <summary>
    /// Interaction logic for BasketBreakup.xaml
    /// </summary>
    public partial class BasketBreakup : BaseControl, IBaseControl
    {
    #region constructor and Intialisation

        /// <summary>
        /// Completion handler for the transaction-date request; it rebuilds _ExchSpanMar for the
        /// current OptionName, binds it to the grid, enables toolbar buttons and always ends by
        /// resetting column editability.
        /// </summary>
        private void mClient_getImportExchangeTransdateCompleted(object sender, getImportExchangeTransdateCompletedEventArgs e)
        {
            IsLoading = false;
            List<ExchSpanMarginSC> LstExchspanmargin = new List<ExchSpanMarginSC>();
            List<ListContainer> loReq = new List<ListContainer>();
            // The branches below declare local lstSett variables that hide this member, so the
            // list created here stays empty and is set to null at the end.
            lstSett = new List<ExchSpanMarginSC>();
            List<ExchSpanMarginSC> LstExchspanmarginSett = new List<ExchSpanMarginSC>();
            // Detaches itself, so it runs once per subscription; a repeated request must attach it
            // again.
            mClient.getImportExchangeTransdateCompleted -= mClient_getImportExchangeTransdateCompleted;

            // Nothing below runs when ErrorHandle rejects e.Error or the payload fails to unpack;
            // only the editability reset at the end still happens.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out loReq, true))
                {
                    // The first container holds the grid rows; later code for some options also
                    // reads the sixth one.
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(loReq[0].ListItem);
                                         
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        // These two options show the server rows unchanged; ToList only builds a
                        // new list around the same row objects.
                        if(OptionName == "braddonpart21908" || OptionName == "braddonpart22430")
                        {
                            _ExchSpanMar = _ExchSpanMar.ToList();
                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                            btnbasic.EnableButton(ButtonType.ImportXML, true);
                            grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                        }
                        else if (OptionName == "brImpindfile2424")
                        {

                            // Only the grid's view is filtered here; _ExchSpanMar still includes
                            // the rows marked "D", and the file loop further down visits them too.
                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar.Where(x => !x.CSEGMENTPERMITTED.Equals("D")).ToList();
                            btnbasic.EnableButton(ButtonType.ImportXML, true);
                            grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                        }
                        else if (OptionName == "brexpindfl2473")
                        {
                            // Rows marked "D" are dropped before copying, and this local hides the
                            // lstSett member.
                            var lstSett = _ExchSpanMar.Where(x => !x.CSEGMENTPERMITTED.Equals("D")).ToList();
                            foreach (var grp in lstSett)
                            {
                                var itm = grp;
                                // The copy keeps only the listed fields and stamps TDCLOSEOUT from
                                // the date editor's text after Helper.year4Dig; ParseExact with
                                // "dd/MM/yyyy" reads "05/03/2024" as 5 March 2024, and throws
                                // FormatException if the text has any other shape.
                                LstExchspanmargin.Add(new ExchSpanMarginSC
                                {
                                    OPERATION = itm.OPERATION,
                                    EXCHCODE = itm.EXCHCODE,
                                    GROUPCODE = itm.GROUPCODE,
                                    GROUPNAME = itm.GROUPNAME,
                                    VALLAN = itm.VALLAN,
                                    BVOLATILITYFILE = itm.BVOLATILITYFILE,
                                    CSEGMENTPERMITTED = itm.CSEGMENTPERMITTED,
                                    TDCLOSEOUT = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                         new CultureInfo("en-GB")),
                                    ErrorFlag = string.Empty
                                });
                                // This is assigned inside the loop, so when the filter leaves no
                                // rows, _ExchSpanMar keeps the unfiltered server list, and the
                                // block further down binds that list.
                                _ExchSpanMar = LstExchspanmargin;
                            }
                        }
                        else if (OptionName == "brexpindfl2358")
                        {
                            // Only rows whose GROUPCODE is exactly NM, NN, TM or TN are kept; the
                            // comparison is case-sensitive.
                            var lstSett = _ExchSpanMar.AsEnumerable().Where(r => ((r.GROUPCODE.ToString().Equals("NM")) || (r.GROUPCODE.ToString().Equals("NN")) || (r.GROUPCODE.ToString().Equals("TM")) || (r.GROUPCODE.ToString().Equals("TN"))));
                            foreach (var grp in lstSett)
                            {
                                var itm = grp;
                                // All three dates come from the same transaction date. The text is
                                // parsed once per field for every copied row.
                                LstExchspanmargin.Add(new ExchSpanMarginSC
                                {
                                    OPERATION = itm.OPERATION,
                                    EXCHCODE = itm.EXCHCODE,
                                    GROUPCODE = itm.GROUPCODE,
                                    GROUPNAME = itm.GROUPNAME,
                                    VALLAN = itm.VALLAN,
                                    TDCLOSEOUT = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                                    new CultureInfo("en-GB")),


                                    DOPDATE = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                                  new CultureInfo("en-GB")),


                                    DCLDATE = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                                  new CultureInfo("en-GB")),
                                    ErrorFlag = string.Empty
                                });
                            }

                            // The source is detached and then set again, so the grid binds to the
                            // newly built list rather than the server rows.
                            _ExchSpanMar = null;
                            _ExchSpanMar = LstExchspanmargin;
                            grdBasketBreakup.RefreshData();
                            grdBasketBreakup.ItemsSource = null;

                            btnbasic.EnableButton(ButtonType.SaveRecord, true);

                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                            grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                            btnbasic.EnableButton(ButtonType.ImportXML, true);
                        }
                        else
                        {
                            // Every server row is copied, with the same three dates as the branch
                            // above.
                            var lstSett = _ExchSpanMar.AsEnumerable().Select(r => r);
                            foreach (var grp in lstSett)
                            {
                                var itm = grp;
                                LstExchspanmargin.Add(new ExchSpanMarginSC
                                {
                                    OPERATION = itm.OPERATION,
                                    EXCHCODE = itm.EXCHCODE,
                                    GROUPCODE = itm.GROUPCODE,
                                    GROUPNAME = itm.GROUPNAME,
                                    VALLAN = itm.VALLAN,
                                    TDCLOSEOUT = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                                     new CultureInfo("en-GB")),


                                    DOPDATE = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                                  new CultureInfo("en-GB")),


                                    DCLDATE = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy",
                                                                  new CultureInfo("en-GB")),
                                    ErrorFlag = string.Empty


                                });
                                // The Havala rate import carries the stored margin file and
                                // product description over, and the commodity delivery import its
                                // stored file paths; other options leave them unset on the copied
                                // rows.
                                if (OptionName == "brImpindfile2406")
                                {
                                    // Count - 1 is the row added just above, so the extra fields
                                    // go onto the copy of the current server row.
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].TCEXCHMARGINFILE = itm.TCEXCHMARGINFILE;
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].Cproddesc = itm.Cproddesc;
                                }
                                if (OptionName == "brImpindfile2407")
                                {
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].TCEXCHMARGINFILE = itm.TCEXCHMARGINFILE;
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].CCERTIFICATESUB = itm.CCERTIFICATESUB;
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].CORDERBY = itm.CORDERBY;
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].CNINERESON = itm.CNINERESON;
                                    LstExchspanmargin[LstExchspanmargin.Count - 1].CDEPOSITORY = itm.CDEPOSITORY;
                                }
                            }
                            _ExchSpanMar = null;
                            _ExchSpanMar = LstExchspanmargin;
                            grdBasketBreakup.RefreshData();
                            grdBasketBreakup.ItemsSource = null;
                            btnbasic.EnableButton(ButtonType.SaveRecord, true);
                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                            grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                        }


                        // This option binds the grid here because its branch above did not. It
                        // also hides the delivery file column.
                        if (OptionName == "brexpindfl2473")// Evenif no sett details are there, grid should populate.
                        {
                            btnbasic.EnableButton(ButtonType.SaveRecord, true);

                            this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                            gcDeliveryFileName.Visible = false;
                            grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                            btnbasic.EnableButton(ButtonType.ImportXML, true);
 
                        }
                        else if (OptionName == "brImpindfile2407")
                        {
                            // Only ImportXML is enabled here for this option; the general branch
                            // above has already enabled SaveRecord for it.
                            btnbasic.EnableButton(ButtonType.ImportXML, true);
                            
                        }
                        else
                        {                               
                            // Covers every other option, so the two unchanged-list options and the
                            // "D"-filtered one also get SaveRecord here.
                            btnbasic.EnableButton(ButtonType.SaveRecord, true);
                            
                        }

                    }
                    // For these three options, rows that point to stored files are reopened
                    // through the grid's file handlers.
                    if (_ExchSpanMar != null && (OptionName == "brImpindfile2406" || OptionName == "brImpindfile2424" || OptionName == "brImpindfile2407"))
                    {
                        // Runs even when the result list is empty; a null _ExchSpanMar skips it.
                        foreach (ExchSpanMarginSC Gitem in _ExchSpanMar)
                        {
                            // If the stored margin file still exists, the row is ticked and takes
                            // that path as NEWFILENAME. The row is made current and selected
                            // before the handler runs with null arguments, as if its button had
                            // been clicked.
                            if (!string.IsNullOrWhiteSpace(Gitem.TCEXCHMARGINFILE) && File.Exists(Gitem.TCEXCHMARGINFILE) && OptionName == "brImpindfile2406")
                            {
                                Gitem.Nselect = true;
                                Gitem.NEWFILENAME = Gitem.TCEXCHMARGINFILE;
                                grdBasketBreakup.CurrentItem = grdBasketBreakup.SelectedItem = Gitem;
                                ctxtFileName_DefaultButtonClick(null, null);
                            }
                            // The five stored paths are checked one by one, so a single row can
                            // trigger up to five handlers. Paths that are blank or missing on disk
                            // are skipped.
                            if (OptionName == "brImpindfile2407")
                            {
                                if (!string.IsNullOrWhiteSpace(Gitem.CCERTIFICATESUB) && File.Exists(Gitem.CCERTIFICATESUB))
                                {
                                    Gitem.Nselect = true;
                                    grdBasketBreakup.CurrentItem = grdBasketBreakup.SelectedItem = Gitem;
                                    ctxtSSO3FileName_DefaultButtonClick(null, null);
                                }
                                if (!string.IsNullOrWhiteSpace(Gitem.CORDERBY) && File.Exists(Gitem.CORDERBY))
                                {
                                    Gitem.Nselect = true;
                                    grdBasketBreakup.CurrentItem = grdBasketBreakup.SelectedItem = Gitem;
                                    ctxtSSO3FileName1_DefaultButtonClick(null, null);
                                }
                                if (!string.IsNullOrWhiteSpace(Gitem.CNINERESON) && File.Exists(Gitem.CNINERESON))
                                {
                                    Gitem.Nselect = true;
                                    grdBasketBreakup.CurrentItem = grdBasketBreakup.SelectedItem = Gitem;
                                    ctxtSSO3FileName2_DefaultButtonClick(null, null);
                                }
                                if (!string.IsNullOrWhiteSpace(Gitem.CDEPOSITORY) && File.Exists(Gitem.CDEPOSITORY))
                                {
                                    Gitem.Nselect = true;
                                    grdBasketBreakup.CurrentItem = grdBasketBreakup.SelectedItem = Gitem;
                                    ctxtSSO3FileName3_DefaultButtonClick(null, null);
                                }
                                if (!string.IsNullOrWhiteSpace(Gitem.TCEXCHMARGINFILE) && File.Exists(Gitem.TCEXCHMARGINFILE))
                                {
                                    Gitem.Nselect = true;
                                    grdBasketBreakup.CurrentItem = grdBasketBreakup.SelectedItem = Gitem;
                                    ctxtDeliveryFileName_DefaultButtonClick(null, null);
                                }
                            }

                            // Inside this loop the condition always holds, so the sample-file list
                            // is read again for every row. It is left unset when there are no
                            // rows, and reading it needs at least six containers in the reply.
                            if (OptionName == "brImpindfile2406" || OptionName == "brImpindfile2407" || OptionName == "brImpindfile2424")
                            {
                                loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(loReq[5].ListItem);
                            }
                        }
                    }
                }
            }

            // This runs after every outcome, including errors: only the Select column stays
            // editable, and the listed columns become read-only.
            Select.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            gcFilePercSelection.AllowEditing = gcFileSelectionBasket.AllowEditing = gcClientCode.AllowEditing = gcClientName.AllowEditing = gcPickLTD.AllowEditing = gcSSO3FileName.AllowEditing = gcSSO3FileName1.AllowEditing = gcSSO3FileName2.AllowEditing = gcSSO3FileName3.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            // These references are dropped once the handler finishes, so the lstSett member is
            // always null afterwards.
            loReq = null;
            lstSett = null;
            LstExchspanmarginSett = null;
        }

        /// <summary>
        /// Completion handler for the import request. It replaces the grid rows with the server's
        /// result and stops the progress timer on both the success and the exception path.
        /// </summary>
        private void mClient_ImportExchangeCompleted(object sender, ImportExchangeCompletedEventArgs e)
        {
            try
            {
                mClient.ImportExchangeCompleted -= mClient_ImportExchangeCompleted;
                IsLoading = false;
                List<ListContainer> loReq = null;
                // The && short-circuits, so the payload is only unpacked after ErrorHandle accepts
                // e.Error; otherwise loReq stays null and the grid is left as it was.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loReq, true))
                {
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(loReq[0].ListItem);
                    // A null or empty result leaves the grid bound to its previous rows.
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        grdBasketBreakup.RefreshData();
                        this.grdBasketBreakup.ItemsSource = _ExchSpanMar;
                        grdBasketBreakup.CurrentColumn = grdBasketBreakup.Columns[0];
                        grdBasketBreakup.Focus();
                    }
                }
                myTimer.StopTimer();
            }
            catch (Exception ex)
            {
                myTimer.StopTimer();
                IsLoading = false;
                // Exceptions are logged under this method's name and not rethrown; IsLoading is
                // reset here as well in case the throw came before it was cleared above.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps OptionName to a screen title and, for most options, writes that title onto the
        /// first tab, which must be a DXTabItem or the cast throws.
        /// </summary>
        public string GetTitle()
        {
            var titleName = String.Empty;
            switch (OptionName)
            {
                case "braddonpart21908":
                    titleName = "Institutional Trades Upload";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                case "brexpindfl2358":
                    titleName = "Arbitrage Close Out";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                case "brImpindfile2406":
                    titleName = "Havala Import Rate";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                case "brImpindfile2407":
                    titleName = "Commodity Delivery Import";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                case "braddonpart22430":
                    titleName = "Product Stock Movement";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                case "brexpindfl2473":
                    titleName = "Shortage Trade File";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                // This option returns its title without changing the tab header.
                case "brImpindfile2424":
                    titleName = "No Delivery Details";
                    return titleName;
                case "braddonpart22432":
                    titleName = "Illiquid Scrip details";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                case "brperadd22946":
                    titleName = "SAP Financial Export";
                    ((DXTabItem)TabControl.Items[0]).Header = titleName;
                    return titleName;
                // Unknown options get an empty title and leave the header unchanged.
                default:
                    return titleName;
            }
        }
        /// <summary>
        ///     In Grid's we can't place the cursor anywhere when its loaded...It can only be on the first column...So we expose
        ///     the default focus property
        /// </summary>
        public Control DefaultFocusableControl
        {
            // This is the same date editor whose text supplies the dates stamped on the copied
            // rows.
            get { return dtTransaction; }
        }
    #endregion
    }
}
