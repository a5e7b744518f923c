/*
 * Completion handlers for asynchronous calls on mClient, shared by the TransactionBook partial
 * class. Each handler clears IsLoading and unsubscribes itself, so it runs once for each
 * subscription. It then proceeds only when DeCompressor.ErrorHandle accepts e.Error, and unpacks
 * e.Result with DeCompressor.Execute into a list field that other partial-class code can read.
 * Most handlers bind that list to a grid and enable toolbar buttons, and some also make
 * option-specific columns editable with masked editors. The bounced-records handler instead offers
 * to save a file through SaveFileDialog and DownloadEngine.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using AppControls;
using FenraTo.MainReportProxy;
using Model;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using DevExpress.Xpf;
using DevExpress.Xpf.Grid;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {



        /// <summary>
        /// Handles the bounced-records file result. The user is asked whether to save, and
        /// e.Result.ZipName becomes both the download name and the dialog's default file name.
        /// Nothing is downloaded when the user answers No or cancels the dialog.
        /// </summary>
        void mClient_getBouncedRecordsPDFCompleted(object sender, getBouncedRecordsPDFCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getBouncedRecordsPDFCompleted -= new EventHandler<getBouncedRecordsPDFCompletedEventArgs>(mClient_getBouncedRecordsPDFCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result res = MessageHelper.Show("Would you like to Save SEBI File ?", "Save", MsgBoxBtnType.BtnYesNo);
                if (res == ErrorWindow.Result.BtnYes)
                {
                    // A new engine is created for each save. Its DownloadFileCompleted event is
                    // routed to DownloadEngine_DownloadFileCompleted.
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    FileName = e.Result.ZipName;
                    fileDialog = new SaveFileDialog();
                    fileDialog.DefaultFileName = FileName;
                    if (fileDialog.ShowDialog() == true)
                    {
                        // The stream the user picked is opened here and handed to the engine
                        // together with the dialog before DownloadFile starts.
                        DownloadEngine.fileStream = fileDialog.OpenFile();
                        DownloadEngine.fileDialog = fileDialog;
                        DownloadEngine.DownloadFile(FileName, fileDialog.FileName);
                        // The loading panel starts only after the download has been requested, so
                        // cancelling the dialog never shows it.
                        StartLoadingPanel("Downloading Files..");
                    }
                }
            }
        }

        /// <summary>
        /// Handles the subscription-charges status result as a list of ModSubCharStatus bound to
        /// grdTrnBook. OptionType then decides which columns become editable and which input masks
        /// they use.
        /// </summary>
        void mClient_SubscriptionchargesstatusCompleted(object sender, SubscriptionchargesstatusCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SubscriptionchargesstatusCompleted -= new EventHandler<SubscriptionchargesstatusCompletedEventArgs>(mClient_SubscriptionchargesstatusCompleted);
            // Clearing the field first means a failed or rejected call leaves _SubscribCharg null
            // instead of holding the previous request's rows.
            _SubscribCharg = null;
            // The && short-circuits, so the result is only unpacked when the error check passes.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModSubCharStatus>>(e.Result, out _SubscribCharg))
            {
                // A null or empty list leaves the grid, the Save button and the column settings
                // untouched.
                if (_SubscribCharg != null && _SubscribCharg.Count > 0)
                {
                    // One settings object is shared by every column assigned in the same block. A
                    // new object is created whenever a different mask is needed, instead of
                    // changing the one already assigned.
                    txtDouble = new TextEditSettings(); 
                    BtnBasic.EnableButton(ButtonType.BtnSave, true);
                    grdTrnBook.ItemsSource = _SubscribCharg;
                    // For "brSEBIInspec2620" the amount columns become editable with a numeric
                    // mask of two decimal places, and Recalc is enabled.
                    if (OptionType.Equals("brSEBIInspec2620"))
                    {
                        BtnBasic.EnableButton(ButtonType.BtnRecalc, true);
                        txtDouble.MaskType = MaskType.Numeric;
                        txtDouble.Mask = "############.00;";
                        txtDouble.MaxLength = 14;
                        // With MaskUseAsDisplayFormat set, the mask also formats cells that are
                        // not being edited.
                        txtDouble.MaskUseAsDisplayFormat =true;
                        grdTrnBook.Columns["NFDAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NCASHAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NBGAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NCOVERBGAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NSTOCKVALUE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NMFAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NGOVTSEC"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NBLOCKAMT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NOTHERCASH"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NUNUSEDCOLL"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NCLEARINGMEMBER"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NPROSTOCKVALUE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NCLCASHAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NCLFDAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NADDCLIENTALCCASH"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NCLIENTBGAMOUNT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NFDAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NCASHAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NBGAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NCOVERBGAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NSTOCKVALUE"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NMFAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NGOVTSEC"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NBLOCKAMT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NOTHERCASH"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NUNUSEDCOLL"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NPROSTOCKVALUE"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NCLCASHAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NCLFDAMOUNT"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NADDCLIENTALCCASH"].EditSettings = txtDouble;
                        grdTrnBook.Columns["NCLIENTBGAMOUNT"].EditSettings = txtDouble;
                    } 
                    else if (OptionType.Equals("brFirmIncorp2651") || OptionType.Equals("brFirmIncorp2652"))
                    {
                        // For "brFirmIncorp2652", Recalc follows lOptionEnable, and for
                        // "brFirmIncorp2651" it is always enabled. For example, if lOptionEnable
                        // is false, 2652 shows Recalc disabled while 2651 shows it enabled.
                        BtnBasic.EnableButton(ButtonType.BtnRecalc, OptionType.Equals("brFirmIncorp2652")? lOptionEnable : true);
                        // Only "brFirmIncorp2651" gets the service-tax and union-territory flag
                        // columns and the four GST percent columns.
                        if (!OptionType.Equals("brFirmIncorp2652"))
                        {
                            txtDouble.MaskType = MaskType.Numeric;
                            // "0;" with MaxLength 1 limits each flag cell to a single digit.
                            txtDouble.Mask = "0;";
                            txtDouble.MaxLength = 1;
                            txtDouble.MaskUseAsDisplayFormat =true;
                            grdTrnBook.Columns["NNOSERVICETAX"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["NNOSERVICETAX"].EditSettings = txtDouble;
                            grdTrnBook.Columns["NUNIONTERRITORY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["NUNIONTERRITORY"].EditSettings = txtDouble;
                            txtDouble = new TextEditSettings();
                            txtDouble.MaskType = MaskType.Numeric;
                            // The GST percent columns take a numeric value with up to seven
                            // decimal places.
                            txtDouble.Mask = "###.0000000;";
                            txtDouble.MaxLength = 10;
                            txtDouble.MaskUseAsDisplayFormat =true;
                            grdTrnBook.Columns["NCGSTPERCENT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["NCGSTPERCENT"].EditSettings = txtDouble;
                            grdTrnBook.Columns["NSGSTPERCENT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["NSGSTPERCENT"].EditSettings = txtDouble;
                            grdTrnBook.Columns["NIGSTPERCENT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["NIGSTPERCENT"].EditSettings = txtDouble;
                            grdTrnBook.Columns["NUGSTPERCENT"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["NUGSTPERCENT"].EditSettings = txtDouble;
                        }
                        // Both firm options get an editable GST state code. The "000" mask pads
                        // with leading zeros, so a code of 7 is shown as 007.
                        txtDouble = new TextEditSettings();
                        txtDouble.MaskType = MaskType.Numeric;
                        txtDouble.Mask = "000;";
                        txtDouble.MaxLength = 3;
                        txtDouble.MaskUseAsDisplayFormat =true;
                        grdTrnBook.Columns["NGSTSTATECODE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["NGSTSTATECODE"].EditSettings = txtDouble;
                        txtDouble = new TextEditSettings();
                        // The GST number accepts 1 to 20 characters from the listed set: uppercase
                        // letters, digits, space and the given punctuation. Lowercase letters do
                        // not match the pattern.
                        txtDouble.MaskType = MaskType.RegEx;
                        txtDouble.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,20}";
                        txtDouble.MaxLength = 20;
                        txtDouble.MaskUseAsDisplayFormat =true;
                        grdTrnBook.Columns["CGSTNUMBER"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        grdTrnBook.Columns["CGSTNUMBER"].EditSettings = txtDouble;
                        // Only "brFirmIncorp2652" gets an editable state address, using the same
                        // character set with up to 155 characters.
                        if (OptionType.Equals("brFirmIncorp2652"))
                        {
                            txtDouble = new TextEditSettings();
                            txtDouble.MaskType = MaskType.RegEx;
                            txtDouble.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,155}";
                            txtDouble.MaxLength = 155;
                            txtDouble.MaskUseAsDisplayFormat =true;
                            grdTrnBook.Columns["CGSTSTATEADDRESS"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            grdTrnBook.Columns["CGSTSTATEADDRESS"].EditSettings = txtDouble;
                        } 
                    }
                    // Focusing the grid and opening the editor on the first column lets the user
                    // start typing without clicking.
                    grdTrnBook.Focus();
                    grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    grdTrnBook.View.ShowEditor();
                    // The field is cleared after use, while each column keeps the settings object
                    // assigned to it.
                    txtDouble = null;
                }
            }
        }

        /// <summary>
        /// Handles the F&amp;O trade confirmation result. It fills _AutoIntSett, the same field the
        /// inter-settlement handler fills, and binds it to grdTrnBook. No columns are made editable
        /// here.
        /// </summary>
        void mClient_FoTradeconfirmationCompleted(object sender, FoTradeconfirmationCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.FoTradeconfirmationCompleted -= new EventHandler<FoTradeconfirmationCompletedEventArgs>(mClient_FoTradeconfirmationCompleted);
            _AutoIntSett = null;
            // As with the other handlers, the field is nulled first and the result is unpacked
            // only after the error check passes.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModAutoIntSettl>>(e.Result, out _AutoIntSett))
            {
                if (_AutoIntSett != null && _AutoIntSett.Count > 0)
                {
                    BtnBasic.EnableButton(ButtonType.BtnSave, true);
                    grdTrnBook.ItemsSource = _AutoIntSett;
                    // Unlike the subscription-charges handler, the grid is not focused before the
                    // editor is opened on the first column.
                    grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                    grdTrnBook.View.ShowEditor();
                }
            }
        }

        /// <summary>
        /// Handles the inter-settlement instruction result, which arrives as a list of containers
        /// that each hold an inner list. Entry 0 holds ModAutoIntSettl rows for
        /// grdSebiClientStockReport, and entry 1 holds ModBreakupSC rows for
        /// grdSebiClientFinanceReport. The code relies on both entries being present.
        /// </summary>
        void mClient_IntersettlementinstructionCompleted(object sender, IntersettlementinstructionCompletedEventArgs e)
        {
            IsLoading = false;
            // mContainer is cleared before unpacking, so a failed call leaves no previous
            // container list behind.
            mContainer = null;
            mClient.IntersettlementinstructionCompleted -= new EventHandler<IntersettlementinstructionCompletedEventArgs>(mClient_IntersettlementinstructionCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
            {
                // This Execute overload returns the unpacked list directly instead of through an
                // out parameter.
                _AutoIntSett = DeCompressor.Execute<List<ModAutoIntSettl>>(mContainer[0].ListItem);
                _BreakIntSett = DeCompressor.Execute<List<ModBreakupSC>>(mContainer[1].ListItem);
                if (_AutoIntSett != null && _AutoIntSett.Count > 0)
                {
                    // Recalc and Save depend only on the main list having rows. The breakup grid
                    // is bound on its own whenever its list is non-empty.
                    BtnBasic.EnableButton(ButtonType.BtnRecalc, true);
                    BtnBasic.EnableButton(ButtonType.BtnSave, true);
                    grdSebiClientStockReport.ItemsSource = _AutoIntSett;
                }
                if (_BreakIntSett != null && _BreakIntSett.Count > 0)
                    grdSebiClientFinanceReport.ItemsSource = _BreakIntSett;
            }
        }

        /// <summary>
        /// Handles the inter-settlement delivery result by binding ModAutoholdsettlSC rows to
        /// grdTrnBook. It makes the three sale-quantity columns editable and puts the cursor on
        /// NSALEQTY1.
        /// </summary>
        void mClient_getInterSettleDeliveryCompleted(object sender, getInterSettleDeliveryCompletedEventArgs e)
        {
            IsLoading = false;
            // The editor settings are created before the error check, so they exist even when the
            // call fails and nothing is bound.
            txtSale1 = new TextEditSettings();
            mClient.getInterSettleDeliveryCompleted -= new EventHandler<getInterSettleDeliveryCompletedEventArgs>(mClient_getInterSettleDeliveryCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModAutoholdsettlSC>>(e.Result, out _AutoHold))
            {
                if (_AutoHold != null && _AutoHold.Count > 0)
                {
                    BtnBasic.EnableButton(ButtonType.BtnSave, true);
                    grdTrnBook.ItemsSource = _AutoHold;
                    txtSale1.MaskType = MaskType.Numeric;
                    // The eight-digit integer mask and MaxLength 8 allow whole quantities up to
                    // 99999999.
                    txtSale1.Mask = "########;";
                    txtSale1.MaxLength = 8;
                    grdTrnBook.Columns["NSALEQTY1"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTrnBook.Columns["NSALEQTY1"].EditSettings = txtSale1;
                    grdTrnBook.Columns["NSALEQTY2"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTrnBook.Columns["NSALEQTY2"].EditSettings = txtSale1;
                    grdTrnBook.Columns["NSALEQTY3"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTrnBook.Columns["NSALEQTY3"].EditSettings = txtSale1;
                    grdTrnBook.Focus();
                    grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY1"];
                    grdTrnBook.View.ShowEditor();
                }
                else
                {
                    // An empty or null list disables Save and reports "No data found". A failed
                    // call returns earlier through the error check and shows neither.
                    BtnBasic.EnableButton(ButtonType.BtnSave, false);
                    MessageHelper.Show("No data found", "Message", dtTransaction);
                }
            }
        }
    }
}
