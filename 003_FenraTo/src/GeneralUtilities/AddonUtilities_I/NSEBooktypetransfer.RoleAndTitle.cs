/*
 * Part of the NSEBooktypetransfer control that fits one shared screen to many options keyed by
 * OptionName. It sets the first tab's header and returns a title for the option, and it picks the
 * control that gets default focus. It also enables or disables the option's action control when a
 * trade-role check returns, and fills the exchange combo box from the utility service. Three links
 * request sample files from the addon service, and the space key toggles combo popups. The async
 * handlers clear IsLoading, and their results must pass DeCompressor.ErrorHandle before any
 * control is touched.
 */
using AppControls;
using TalteTra;
using Model;
using FenraTo;
using FenraTo.ImportProxy;
using FenraTo.UtilityServiceProxy;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    /// <summary>
    /// Interaction logic for NSEBooktypetransfer.xaml
    /// </summary>
    public partial class NSEBooktypetransfer : BaseControl, IBaseControl
    {
        /// <summary>
        /// Handles the reply of the trade-role check. The result is a string: only the exact text
        /// "true" grants access, and any other non-null string denies it and shows a message. A
        /// null result, or an error that ErrorHandle rejects, leaves every control as it was.
        /// OptionName decides the control that is switched: the Ok button of actCtrl for one group,
        /// the Save button of btnbasic for a second group, and chkAutoTrade for every other option.
        /// </summary>
        private void loWebSrv_CheckTradeRoleCompleted(object sender, CheckTradeRoleCompletedEventArgs e)
        {
            // Cleared first so the loading state ends even when the call failed or returned
            // nothing.
            IsLoading = false;
            // Continues only when DeCompressor.ErrorHandle accepts e.Error; otherwise no control
            // changes.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    // Ordinal, case-sensitive comparison, so a result such as "True" goes to the
                    // deny branch.
                    if (e.Result == "true")
                    {
                        // Options that confirm through the Ok button of actCtrl; the options are
                        // tested in this order and the first group that matches wins.
                        if (OptionName == "brPersonalAd2778" || OptionName == "brAddonUtili2503" ||
                           OptionName == "brSystemSupp2608" || OptionName == "braddon32807" ||
                            OptionName == "brSEBIInspec2641" || OptionName == "brSEBIInspec2993")
                        {
                            // e.Result is "true" here, so Convert.ToBoolean yields true and the
                            // button is enabled.
                            actCtrl.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result));
                        }
                        else if (OptionName == "brImpindfile2878" || OptionName == "brAddonUtili2438" ||
                                    OptionName == "braddon32986" || OptionName == "brImpindfile2818" || OptionName == "brImpindfile2902" ||
                                     OptionName == "brImpindfile2916" || OptionName == "brPersonalAd2877" || OptionName == "brImpindfile2901" || OptionName == "braddon32989" ||
                                     OptionName == "braddon32987" || OptionName == "braddon32951" || OptionName == "braddon33002" || OptionName == "brSEBIInspec2993" || OptionName == "brImpindfile2926")
                        {
                            // Options that save through btnbasic get their Save button enabled.
                            btnbasic.EnableButton(ButtonType.Save, true);
                        }
                        else
                            chkAutoTrade.IsEnabled = true;
                    }
                    else
                    {
                        // The deny branch uses the same option groups to choose which control to
                        // disable.
                        if (OptionName == "brPersonalAd2778" || OptionName == "brAddonUtili2503" ||
                           OptionName == "brSystemSupp2608" || OptionName == "braddon32807" ||
                             OptionName == "brSEBIInspec2641" || OptionName == "brSEBIInspec2993")
                        {
                            actCtrl.EnableButton(ButtonType.Ok, false);
                        }
                        else if (OptionName == "brImpindfile2878" || OptionName == "brAddonUtili2438" ||
                                      OptionName == "braddon32986" || OptionName == "brImpindfile2818" || OptionName == "brImpindfile2902" ||
                                       OptionName == "brImpindfile2916" || OptionName == "brPersonalAd2877" || OptionName == "brImpindfile2901" || OptionName == "braddon32989" ||
                                       OptionName == "braddon32987" || OptionName == "braddon32951" || OptionName == "braddon33002" || OptionName == "brImpindfile2926")
                        {
                            btnbasic.EnableButton(ButtonType.Save, false);
                        }
                        else
                            chkAutoTrade.IsEnabled = false;
                        // Shown on every denial, whichever control was disabled.
                        MessageHelper.Show("User has not rights to access this option");
                    }
                }
            }
        }



        /// <summary>
        /// Requests the sample file for the NSE client-import conversion. lcFileTyp and
        /// mOptionHistory are fields, so the last link clicked decides what they hold when the
        /// reply arrives. A new addon client is created on every click.
        /// </summary>
        private void navCrud1_Click(object sender, MouseButtonEventArgs e)
        {
            String LsFlag = "Comma Seperated";
            lcFileTyp = "File-Conversion-for-Client-Import-NSE";
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync(lcFileTyp, LsFlag, this, null);
        }
        /// <summary>
        /// Same request as navCrud1_Click, but for the plain client-import file type.
        /// </summary>
        private void navCrud2_Click(object sender, MouseButtonEventArgs e)
        {
            String LsFlag = "Comma Seperated";
            lcFileTyp = "File-Conversion-for-Client-Import";
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync(lcFileTyp, LsFlag, this, null);
        }
        /// <summary>
        /// Same request for the CSV client-import file type; all three links send the flag "Comma
        /// Seperated".
        /// </summary>
        private void navCrud3_Click(object sender, MouseButtonEventArgs e)
        {
            String LsFlag = "Comma Seperated";
            lcFileTyp = "File-Conversion-for-Client-Import-CSV";
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync(lcFileTyp, LsFlag, this, null);
        }
        /// <summary>
        /// Returns the title for the current OptionName and also writes it into the header of
        /// TabControl's first item, so that item must exist and be a DXTabItem. An option not
        /// listed returns an empty string and leaves the header unchanged. Example: OptionName
        /// "brAddonUtili2438" gives "NSE Booktype Transfer" as both the header and the return
        /// value.
        /// </summary>
        public string GetTitle()
        {
            String lsTitle = string.Empty;

            if (OptionName == "brAddonUtili1135")
            {
                lsTitle = "Transfer Scrips from One Booktype to Another";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brAddonUtili1507")
            {
                lsTitle = "ObreTro Lien Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brAddonUtili2503")
            {
                lsTitle = "Fatca Guardian POA Import";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddonpart21783")
            {
                lsTitle = "Strike Price Modification";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brAddonUtili1544")
            {
                lsTitle = "Nse Auction File Conversion";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brAddonUtili1139")
            {
                lsTitle = "Convert BSE - Auction File to Normal TR File";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brAddonUtili2438")
            {
                lsTitle = "NSE Booktype Transfer";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2818")
            {
                lsTitle = "Import Token Master";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brSystemSupp2608")
            {
                lsTitle = "License Activation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brSEBIInspec2641")
            {
                lsTitle = "Import Bank Balance";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brPersonalAd2778")
            {
                lsTitle = "BSE Sector Allocation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2926")
            {
                lsTitle = "Import QR Response File";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2949")
            {
                lsTitle = "Import Opening Balance";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2901")
            {
                lsTitle = "Upload Exchange EP Response";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2941")
            {
                lsTitle = "File Conversion For Client Import";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2902")
            {
                lsTitle = "CC Pledge Security Stocks";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32740")
            {
                lsTitle = "Update Physical Flag";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32807")
            {
                lsTitle = "Clearing Corporation Scrip Updation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brPersonalAd2877")
            {
                lsTitle = "Import BSE 52 WeeK High/Low";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2878")
            {
                lsTitle = "Import Exch Cash mg13";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2916")
            {
                lsTitle = "DP Pledge Security Stocks";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2961")
            {
                lsTitle = "Exchange UCC Pan Status";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32950")
            {
                lsTitle = "Import Common Scrip Master";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32951")
            {
                lsTitle = "Import Ex Repledge Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brImpindfile2955")
            {
                lsTitle = "UCC Bank Reconcilation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32986")
            {
                lsTitle = "Company Bond Scrips";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32987")
            {
                lsTitle = "Import CC Repledge Valuation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32989")
            {
                lsTitle = "Import POA Margin Shortfall Value";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon32990")
            {
                lsTitle = "Update T+1 Scrip Flag";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "brSEBIInspec2993")
            {
                lsTitle = "Segregation Allocation Response";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon33000")
            {
                lsTitle = "Import CC Short Allocation Response";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            else if (OptionName == "braddon33002")
            {
                lsTitle = "Import CC Repledge Release Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = lsTitle;
            }
            // Still empty when no branch matched.
            return lsTitle;
        }


        /// <summary>
        /// Space-key handler that opens a closed ComboBoxEdit popup or closes an open one. Other
        /// keys and other control types are ignored. The cast to Control throws if the sender is
        /// not a Control.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control lcBox = (Control)sender;

            if (e.Key == Key.Space)
            {
                if (lcBox is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit myType = (DevExpress.Xpf.Editors.ComboBoxEdit)lcBox;
                    // Toggles rather than always opening, so a second press of space returns the
                    // popup to its previous state.
                    if (myType.IsPopupOpen)
                        (myType).ClosePopup();
                    else
                        (myType).ShowPopup();
                }
            }
        }

        /// <summary>
        /// Starts loading the exchange list; IsLoading stays true until
        /// loutil_FOGetExchListCompleted runs. A new utility client replaces loUtilitySrv before
        /// the handler is attached, so the handler detaches later from the same client it was
        /// registered on.
        /// </summary>
        private void FillExchange()
        {
            IsLoading = true;
            loUtilitySrv = ServiceFactory.CreateUtilityServiceClient();
            loUtilitySrv.FOGetExchListCompleted += new EventHandler<FOGetExchListCompletedEventArgs>(loutil_FOGetExchListCompleted);
            loUtilitySrv.FOGetExchListAsync(null);
        }

        void loutil_FOGetExchListCompleted(object sender, UtilityServiceProxy.FOGetExchListCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches from the client held in loUtilitySrv. Removing a newly built delegate works
            // because delegate removal matches on target and method.
            loUtilitySrv.FOGetExchListCompleted -= new EventHandler<UtilityServiceProxy.FOGetExchListCompletedEventArgs>(loutil_FOGetExchListCompleted);
            try
            {
                // Stays an empty list when ErrorHandle rejects the error, because the
                // short-circuit && then skips Execute; otherwise Execute's out parameter
                // overwrites it.
                lstExchange = new List<Model.getExchangemaster>();

                // Both checks must pass. Execute fills lstExchange from e.Result through its out
                // parameter, and its bool decides whether the combo is filled.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getExchangemaster>>(e.Result, e.Error, out lstExchange))
                {
                    _ExchSpanMar = new List<Model.ExchSpanMarginSC>();

                    // A plain projection of lstExchange: each exchange becomes one
                    // ExchSpanMarginSC carrying its code, operation and permitted segment.
                    var _lstExchPan = from r in lstExchange.AsEnumerable() select r;

                    foreach (var item in _lstExchPan)
                    {
                        _ExchSpanMar.Add(new Model.ExchSpanMarginSC()
                        {
                            EXCHCODE = item.CODE,
                            OPERATION = item.OPERATION,
                            CSEGMENTPERMITTED = item.CSEGMENTPERMITTED
                        });
                    }

                    // EXCHCODE serves as both the shown text and the selected value, and the first
                    // exchange is selected by default.
                    cbcExchange.ItemsSource = _ExchSpanMar;
                    cbcExchange.DisplayMember = "EXCHCODE";
                    cbcExchange.ValueMember = "EXCHCODE";
                    cbcExchange.SelectedIndex = 0;

                    // Focus is deferred through the dispatcher so it runs after the combo has
                    // taken its new items.
                    Dispatcher.BeginInvoke(() =>
                    {
                        cbcExchange.Focus();
                    });
                }
            }
            catch (Exception ex)
            {
                // Any exception while filling the combo is logged with this method's name and is
                // not rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Control that gets focus first for the current option: dtTransDate for two options,
        /// dtTransDatemg for one, and btnPath for all others.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                if (OptionName == "brAddonUtili1544" || OptionName == "brAddonUtili1139")
                    return dtTransDate;
                else if (OptionName == "braddon32987")
                    return dtTransDatemg;
                else
                    return btnPath;
            }
        }
    }
}
