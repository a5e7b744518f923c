/*
 * Decides which menu entries on the page are shown or enabled. It goes by two helper conditions,
 * the current URL, the licence string app.lcLicVal and, for two licences, the signed-in user.
 * MenuVisibleCond first resets three entries. It then applies layers in a fixed order: the
 * MyCondition block, the EntPriseCond block, the URL block, a switch on the licence, and a closing
 * rule for two brokerage entries. Almost every step only turns properties on, so later layers add
 * to earlier ones; order decides the result only at the few false assignments and at the closing
 * rule. Two licence cases also change the print and Excel flags in AppControls.MySettings, which
 * live outside this page.
 */
namespace FenraTo {
    public partial class MenuPage : System.Windows.Controls.UserControl, System.Windows.Markup.IComponentConnector {
        /// <summary>
        /// Entries this method never names keep whatever state they had before it ran, and it keeps
        /// no record of a prior call. Calling it again after the licence changes does not hide
        /// entries that the earlier licence showed, except the few reset here or set to false
        /// further down.
        /// </summary>
        void MenuVisibleCond() {
            // These are the only unconditional resets. This entry starts hidden and the next two
            // start shown and enabled, so the later blocks decide whether this one reappears.
            brPersonalAd2564.IsVisible = false;
            // A chained assignment is evaluated from the right and writes the same true value to
            // every property in the chain. One statement can therefore both show and enable an
            // entry, and the same pattern runs through the whole method.
            braddon32998.IsEnabled = braddon32998.IsVisible = true;
            brSegregatio3001.IsVisible = brSegregatio3001.IsEnabled = true;
            // When MyCondition is true, this block replaces the licence string before the switch
            // reads it. No switch case matches the value written here, so the switch falls to
            // default and no per-licence case runs. The closing brokerage rule still applies,
            // because the value is not one of its three exclusions.
            if (Helper.MyCondition()) {
                app.lcLicVal = "MAG-000001";
                // Re-shows the entry hidden at the top. Outside this block only the FOR-000001
                // case shows it, and that case cannot run in the same call, because the licence
                // was just overwritten.
                brPersonalAd2564.IsVisible = true;
                brGeneralMas2861.IsVisible = brGeneralMas2861.IsEnabled = br_4qt12dtru2912.IsVisible = br_4qt12dtru2912.IsEnabled = brexrupee2925.IsEnabled = brexrupee2925.IsVisible = brImpindfile2956.IsEnabled = brImpindfile2956.IsVisible = brImpindfile2955.IsEnabled = brImpindfile2955.IsVisible = brGeneralMas2954.IsEnabled = brGeneralMas2954.IsVisible = true;
            }

            // EntPriseCond is tested independently of MyCondition, so both blocks can apply in one
            // call. Each block only sets true, so their order does not change the outcome. Several
            // entries here, such as brexrupee2925 and brGeneralMas2954, are the same ones the
            // MyCondition block turns on.
            if (Helper.EntPriseCond()) {
                brPersonalAd2374.IsVisible = brPaymentReq2375.IsVisible = brPaymentReq2376.IsVisible = brPersonalAd2025.IsVisible = brPersonalAd2061.IsVisible = brPersonalAd2063.IsVisible = brPersonalAd2381.IsVisible = brPersonalAd2210.IsVisible = brPersonalAd2069.IsVisible = brPersonalAd2070.IsVisible = brPersonalAd2072.IsVisible = brPersonalAd2075.IsVisible = brPersonalAd2094.IsVisible = brPersonalAd2091.IsVisible = brPersonalAd2092.IsVisible = brPersonalAd2093.IsVisible = brPersonalAd2183.IsVisible = brMasters2592.IsVisible = brPersonalAd2645.IsVisible = brexrupee2925.IsEnabled = brexrupee2925.IsVisible = brexrupee2925.IsEnabled = brexrupee2925.IsVisible = brImpindfile2956.IsEnabled = brImpindfile2956.IsVisible = brImpindfile2955.IsEnabled = brImpindfile2955.IsVisible = brGeneralMas2954.IsEnabled = brGeneralMas2954.IsVisible = true;
            }

            if (Helper.MyCondition() || app.Current_Url.IndexOf("203.0.113.24") > 0) {
                brclisplit2696.IsEnabled = brclisplit2696.IsVisible = brSEBIInspec2777.IsEnabled = brSEBIInspec2777.IsVisible = true;
                // This includes brBrokerageM2416 and brBrokerageM2412. For the three licences
                // excluded from the closing brokerage rule, none of their cases shows these two,
                // so this block is the only place in the method that can make them visible.
                brPersonalAd2586.IsVisible = brPersonalAd2585.IsVisible = brPersonalAd2566.IsVisible = brBrokerageM2558.IsVisible = brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = true;
                // Enables these two without setting IsVisible here. brPersonalAd2685 is made
                // visible only by the IND-000001, FOR-000001 or SSL-000001 cases, and
                // brPersonalAd2669 only by UTI-000001.
                brPersonalAd2685.IsEnabled = brPersonalAd2669.IsEnabled = true;
                brPLStatemen2682.IsEnabled = brPLStatemen2682.IsVisible = brJournalDrC2792.IsVisible = brJournalDrC2792.IsEnabled = true;
                // Repeats in this block, such as brPLStatemen2682.IsEnabled here or
                // brSystemSupp2700 below, write true again and change nothing.
                brPLStatemen2682.IsEnabled = brSEBIInspec2753.IsEnabled = brSEBIInspec2753.IsVisible = true;
                brPersonalAd2761.IsVisible = brPersonalAd2761.IsEnabled = true;
                // brSEBIInspec2798 is only enabled here; no step in this method sets its
                // visibility.
                brAsianCERCF2684.IsVisible = brAsianCERCF2684.IsEnabled = brSEBIInspec2798.IsEnabled = true;
                brclisplit2791.IsEnabled = brclisplit2791.IsVisible = brAsianCERCF2684.IsEnabled = brAsianCERCF2684.IsVisible = true;
                brNOWFrontEn2814.IsEnabled = brNOWFrontEn2814.IsVisible = brSystemSupp2700.IsEnabled = brSystemSupp2700.IsVisible = true;
                brDematStock2774.IsVisible = brDematStock2774.IsEnabled = brSystemSupp2700.IsEnabled = brSystemSupp2700.IsVisible = true;
                brGeneralDed2773.IsEnabled = brGeneralDed2773.IsVisible = brPersonalAd2738.IsEnabled = brPersonalAd2738.IsEnabled = brPersonalAd2738.IsVisible = true;
                brclisplit2801.IsEnabled = brclisplit2801.IsEnabled = brclisplit2802.IsEnabled = brclisplit2802.IsVisible = brclisplit2801.IsVisible = true;
                // brperadd22947 is made visible here without being enabled; the UTI-000001 case
                // also shows it.
                brClientMast2844.IsEnabled = brClientMast2844.IsEnabled = brperadd22947.IsVisible = brClientMast2844.IsVisible = true;
            }

            // The switch compares the licence string exactly and case-sensitively. A null or
            // unlisted value, including the one MyCondition writes, goes to the empty default.
            // Each case adds to what the earlier blocks set, and only a handful of cases hide
            // anything.
            switch (app.lcLicVal) {
                case "BEB-000001":
                    brNOWFrontEn2814.IsEnabled = brNOWFrontEn2814.IsVisible = true;
                    break;
                case "CSL-000001":
                    brPersonalAd2187.IsVisible = brCorporateB2519.IsVisible = true;
                    // For OleClass users whose Userid is not in this exemption list, the print and
                    // Excel buttons are turned off in the shared settings. Userid is compared
                    // exactly, so an id with different case or padding counts as unlisted. Users
                    // with OleClass false, or with a listed id, leave the flags as they were,
                    // because nothing in this method sets them back to true.
                    if (CurrentUser.OleClass && CurrentUser.Userid != "AP15" && CurrentUser.Userid != "TN02" && CurrentUser.Userid != "TN35" && CurrentUser.Userid != "TN36" && CurrentUser.Userid != "TN37" && CurrentUser.Userid != "TN38" && CurrentUser.Userid != "TN39" && CurrentUser.Userid != "TN41" && CurrentUser.Userid != "TN42" && CurrentUser.Userid != "TN44" && CurrentUser.Userid != "TN47" && CurrentUser.Userid != "TN48" && CurrentUser.Userid != "TN49" && CurrentUser.Userid != "TN51" && CurrentUser.Userid != "TN54" && CurrentUser.Userid != "TN57" && CurrentUser.Userid != "TN66" && CurrentUser.Userid != "TN67" && CurrentUser.Userid != "TN71" && CurrentUser.Userid != "TN74" && CurrentUser.Userid != "TN79" && CurrentUser.Userid != "TN80" && CurrentUser.Userid != "TN81" && CurrentUser.Userid != "TN85" && CurrentUser.Userid != "TN86" && CurrentUser.Userid != "TN87") {
                        AppControls.MySettings.ShowPrintBtn = AppControls.MySettings.ShowExcelBtn = false;
                    }
                    break;
                case "CUB-000001":
                    brPersonalAd2659.IsVisible = true;
                    break;
                case "BOB-000001":
                    brPersonalAd2659.IsVisible = true;
                    brPersonalAd2189.IsVisible = true;
                    break;
                case "IBL-000001":
                    brPersonalAd2392.IsVisible = brPersonalAd2660.IsVisible = brSystemSupp2658.IsVisible = true;
                    // This same fourteen-entry group of menu-level and report entries is also
                    // shown by the UTI-000001 case.
                    brMenuLevelS2147.IsVisible = brMenuLevelS2148.IsVisible = brMenuLevelS2150.IsVisible = brMenuLevelS2151.IsVisible = brMenuLevelS2152.IsVisible = brMenuLevelS2154.IsVisible = brSystemSupp2155.IsVisible = brusreport2156.IsVisible = brusreport2157.IsVisible = brusreport2158.IsVisible = brusreport2160.IsVisible = brusreport2161.IsVisible = brusreport2162.IsVisible = brusreport2164.IsVisible = true;
                    brPersonalAd2392.IsVisible = brPersonalAd2649.IsVisible = brPersonalAd2650.IsVisible = true;
                    break;
                case "GLT-000001":
                    brPersonalAd2031.IsVisible = brPersonalAd2761.IsVisible = brPersonalAd2392.IsVisible = brPersonalAd2761.IsEnabled = true;
                    break;
                case "WFL-000001":
                    brPersonalAd2031.IsVisible = brMoneyMaker2526.IsVisible = brMoneyMaker2527.IsVisible = brMoneyMaker2524.IsVisible = brMoneyMaker2523.IsVisible = brMoneyMaker2522.IsVisible = brExportUtil2521.IsVisible = true;
                    break;
                case "FOR-000001":
                    // Besides visibility, this chain enables four entries: voureinit774,
                    // brvoureinit776, brExportUtil771 and brvoureinit772. Many names appear more
                    // than once; each repeat writes true again and has no extra effect.
                    brNBFCLetter2379.IsVisible = brGeneralMas2288.IsVisible = brGeneralMas2287.IsVisible = brDalvezoRe2220.IsVisible = brDalvezoRe2219.IsVisible = brCashBankPa2196.IsVisible = brShareRegis2198.IsVisible = brPersonalAd2391.IsVisible = brGeneralMas2314.IsVisible = brMultiFirmC2418.IsVisible = brDalvezoRe2385.IsVisible = brSystemSupp2401.IsVisible = brPersonalAd2399.IsVisible = brftmenu2302.IsVisible = brGeneralMas2314.IsVisible = brGeneralMas2292.IsVisible = brDalvezoRe2271.IsVisible = brGeneralMas2295.IsVisible = brGeneralMas2312.IsVisible = brDalvezoRe2387.IsVisible = brGeneralMas2290.IsVisible = voureinit774.IsEnabled = brvoureinit776.IsEnabled = brExportUtil771.IsEnabled = brvoureinit772.IsEnabled = brGeneralMas2288.IsVisible = brGeneralMas2287.IsVisible = brDalvezoRe2220.IsVisible = brDalvezoRe2219.IsVisible = brDalvezoRe2218.IsVisible = brDalvezoRe2216.IsVisible = brDalvezoRe2215.IsVisible = PersonalAd2221.IsVisible = brPersonalAd2390.IsVisible = brPersonalAd2391.IsVisible = brPersonalAd2399.IsVisible = brPersonalAd2185.IsVisible = brPersonalAd2036.IsVisible = brNBFCLetter2379.IsVisible = brNBFCLetter2038.IsVisible = brNBFCLetter2037.IsVisible = brPersonalAd2036.IsVisible = brPersonalAd2027.IsVisible = brPersonalAd2026.IsVisible = brPersonalAd2024.IsVisible = brPersonalAd2025.IsVisible = brPersonalAd2031.IsVisible = brPersonalAd2211.IsVisible = brPersonalAd2189.IsVisible = brPersonalAd2222.IsVisible = brPersonalAd2221.IsVisible = brPersonalAd2222.IsVisible = brDalvezoRe2271.IsVisible = brDalvezoRe2386.IsVisible = brDalvezoRe2387.IsVisible = brPersonalAd2222.IsVisible = brRelIntra2388.IsVisible = brRelIntra2389.IsVisible = brPersonalAd2078.IsVisible = brPersonalAd2077.IsVisible = brPersonalAd2076.IsVisible = brRelIntra2388.IsVisible = brRelIntra2389.IsVisible = brPersonalAd2078.IsVisible = brDuplicateE2080.IsVisible = brDuplicateE2079.IsVisible = brPersonalAd2078.IsVisible = brPersonalAd2081.IsVisible = brPersonalAd2082.IsVisible = brPersonalAd2185.IsVisible = brPersonalAd2399.IsVisible = brdelaypay2084.IsVisible = brdelaypay2100.IsVisible = brdelaypay2099.IsVisible = brdelaypay2085.IsVisible = brdelaypay2101.IsVisible = brDalvezoRe2636.IsVisible = brdelaypay2083.IsVisible = brdelaypay2084.IsVisible = brdelaypay2100.IsVisible = brdelaypay2099.IsVisible = brdelaypay2085.IsVisible = brdelaypay2101.IsVisible = brPersonalAd2187.IsVisible = brPersonalAd2187.IsVisible = brPersonalAd2685.IsVisible = brPersonalAd2564.IsVisible = true;
                    break;
                case "NSB-000001":
                    brdelaypay2083.IsVisible = brPersonalAd2082.IsVisible = true;
                    // This is one of the few assignments to false. brClientMast1380 is also hidden
                    // by the PUR-000001, TBS-000001 and LMS-000001 cases and by the nine-label
                    // group further down, and no step in this method shows it.
                    brClientMast1380.IsVisible = false;
                    // Apart from this case, brGeneralMas2861 is shown and enabled only inside the
                    // MyCondition block.
                    brBrokerageM2416.IsVisible = brGeneralMas2861.IsEnabled = brGeneralMas2861.IsVisible = true;
                    break;
                case "IND-000001":
                    brPersonalAd2189.IsVisible = brPersonalAd2588.IsVisible = brdelaypay2083.IsVisible = brPersonalAd2082.IsVisible = true;
                    brPersonalAd2398.IsVisible = brPersonalAd2211.IsVisible = brPersonalAd2685.IsVisible = true;
                    brPersonalAd2685.IsEnabled = true;
                    break;
                case "NBS-000001":
                    brPersonalAd2031.IsVisible = brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = brMasters2592.IsVisible = brGeneralMas2671.IsVisible = brPersonalAd2023.IsVisible = true;
                    brexpindfl2884.IsEnabled = brexpindfl2884.IsVisible = true;
                    break;
                case "UPS-000001":
                    brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = brExportUtil2575.IsVisible = brPersonalAd2392.IsVisible = true;
                    brPersonalAd2211.IsVisible = true;
                    brPersonalAd2189.IsVisible = brLdEquateOp2182.IsVisible = brLdEquateOp2090.IsVisible = brLdEquateOp2089.IsVisible = brLdEquateOp2088.IsVisible = brLdEquateOp2087.IsVisible = brPersonalAd2086.IsVisible = true;
                    brBOLTWebFro2502.IsVisible = brBOLTWebFro2499.IsVisible = brBOLTWebFro2497.IsVisible = brBOLTWebFro2496.IsVisible = brExportUtil2495.IsVisible = true;
                    // These six br_4qt12dtru entries form the same group the PUR-000001 case
                    // shows.
                    brExportUtil2575.IsVisible = br_4qt12dtru2582.IsVisible = br_4qt12dtru2581.IsVisible = br_4qt12dtru2580.IsVisible = br_4qt12dtru2578.IsVisible = br_4qt12dtru2577.IsVisible = br_4qt12dtru2576.IsVisible = true;
                    break;
                case "SFSPL-0001":
                    // SFSPL-0001, GSS-000001, UPS-000001 and BPL-000004 all show this same
                    // six-entry group.
                    brLdEquateOp2182.IsVisible = brLdEquateOp2090.IsVisible = brLdEquateOp2089.IsVisible = brLdEquateOp2088.IsVisible = brLdEquateOp2087.IsVisible = brPersonalAd2086.IsVisible = true;
                    break;
                case "GSL-000001":
                    brftmenu1125.IsVisible = brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = true;
                    break;
                case "HEMB-00001":
                    brftmenu1125.IsVisible = brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = brPersonalAd2189.IsVisible = true;
                    break;
                case "GSS-000001":
                    brLdEquateOp2182.IsVisible = brLdEquateOp2090.IsVisible = brLdEquateOp2089.IsVisible = brLdEquateOp2088.IsVisible = brLdEquateOp2087.IsVisible = brPersonalAd2086.IsVisible = true;
                    break;
                case "BPL-000004":
                    brPersonalAd2670.IsVisible = brClientMast2415.IsVisible = brPersonalAd2400.IsVisible = brPersonalAd2078.IsVisible = true;
                    brLdEquateOp2182.IsVisible = brLdEquateOp2090.IsVisible = brLdEquateOp2089.IsVisible = brLdEquateOp2088.IsVisible = brLdEquateOp2087.IsVisible = brPersonalAd2086.IsVisible = true;
                    brBrokerageM2558.IsVisible = brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = brPersonalAd2024.IsVisible = brSEBIInspec2799.IsVisible = brSEBIInspec2772.IsVisible = brCorporateB2519.IsVisible = true;
                    break;
                case "ENA-000001":
                    brPortfolioE1749.IsEnabled = brPortfolioE1749.IsVisible = brExportUtil1232.IsEnabled = brExportUtil1232.IsVisible = brPersonalAd2404.IsVisible = true;
                    break;
                case "EBL-000001":
                    brPersonalAd2398.IsVisible = true;
                    break;
                case "WELTEZA-000001":
                    brAddonUtili2439.IsVisible = brPersonalAd2187.IsVisible = brImpindfile2324.IsVisible = brPersonalAd2029.IsVisible = brPersonalAd2392.IsVisible = true;
                    brPersonalAd2676.IsVisible = brGeneralMas2666.IsVisible = brPersonalAd2189.IsVisible = brPersonalAd2211.IsVisible = brPersonalAd2081.IsVisible = true;
                    // Hides brExportUtil2823, which no step in this method shows; the UTI-000001
                    // case hides it too.
                    brExportUtil2823.IsVisible = false;
                    // Follows the same pattern as the CSL-000001 case, with its own exemption
                    // list. The print and Excel flags are shared settings, so the effect is not
                    // limited to this menu.
                    if (CurrentUser.OleClass && CurrentUser.Userid != "R26" && CurrentUser.Userid != "R51" && CurrentUser.Userid != "S28" && CurrentUser.Userid != "S42" && CurrentUser.Userid != "S68" && CurrentUser.Userid != "S65" && CurrentUser.Userid != "T22" && CurrentUser.Userid != "U48" && CurrentUser.Userid != "U69" && CurrentUser.Userid != "V43" && CurrentUser.Userid != "V54" && CurrentUser.Userid != "V55" && CurrentUser.Userid != "V80" && CurrentUser.Userid != "W31" && CurrentUser.Userid != "W49" && CurrentUser.Userid != "W55" && CurrentUser.Userid != "R48" && CurrentUser.Userid != "G49" && CurrentUser.Userid != "238" && CurrentUser.Userid != "A11" && CurrentUser.Userid != "G29" && CurrentUser.Userid != "P01" && CurrentUser.Userid != "R32" && CurrentUser.Userid != "H46" && CurrentUser.Userid != "Q67" && CurrentUser.Userid != "V38" && CurrentUser.Userid != "I35" && CurrentUser.Userid != "M49" && CurrentUser.Userid != "G46" && CurrentUser.Userid != "X56" && CurrentUser.Userid != "G48" && CurrentUser.Userid != "A26") {
                        AppControls.MySettings.ShowPrintBtn = AppControls.MySettings.ShowExcelBtn = false;
                    }
                    break;
                case "WAY-000001":
                    brImpindfile2341.IsVisible = brSystemSupp2403.IsVisible = true;
                    brPersonalAd2211.IsVisible = brPersonalAd2189.IsVisible = true;
                    break;
                // Stacked labels share one body, so both licences only show brPersonalAd2392.
                case "INF-000001":
                case "BASA-00001":
                    brPersonalAd2392.IsVisible = true;
                    break;
                case "PLHO-00001":
                    brCglobal1535.IsVisible = brClientWise841.IsVisible = brQuanevoData194.IsVisible = brShortTermL2559.IsVisible = brPersonalAd2822.IsEnabled = brPersonalAd2822.IsVisible = true;
                    break;
                case "FIN-000001":
                    brPersonalAd2186.IsVisible = true;
                    break;
                case "UTI-000001":
                    brPersonalAd2021.IsVisible = brPSGLInterf2208.IsVisible = brPSGLInterf2209.IsVisible = brPersonalAd2028.IsVisible = brPersonalAd2039.IsVisible = brPersonalAd2392.IsVisible = brPersonalAd2393.IsVisible = brPersonalAd2183.IsVisible = PersonalAd2183.IsVisible = brclisplit2696.IsVisible = brclisplit2112.IsVisible = brclisplit1394.IsVisible = brclisplit1391.IsVisible = brclisplit1392.IsVisible = brPSGLInterf2209.IsVisible = brPersonalAd2186.IsVisible = brGeneralMas2118.IsVisible = brPersonalAd2026.IsVisible = brMenuLevelS2147.IsVisible = brMenuLevelS2148.IsVisible = brMenuLevelS2150.IsVisible = brMenuLevelS2151.IsVisible = brMenuLevelS2152.IsVisible = brMenuLevelS2154.IsVisible = brSystemSupp2155.IsVisible = brusreport2156.IsVisible = brusreport2157.IsVisible = brusreport2158.IsVisible = brusreport2160.IsVisible = brusreport2161.IsVisible = brusreport2162.IsVisible = brusreport2164.IsVisible = brDeleteUtil2369.IsVisible = brClientMast1258.IsVisible = brPersonalAd2392.IsVisible = brPersonalAd2393.IsVisible = braddonpart22002.IsVisible = braddonpart21947.IsVisible = braddonpart21908.IsVisible = braddonpart21766.IsVisible = brValteToFro2179.IsVisible = brftmenu2302.IsVisible = brArbitrageO2479.IsVisible = brPersonalAd2637.IsVisible = brPersonalAd2669.IsVisible = true;
                    // Writes the menu-level group from the previous line again. Entries repeated
                    // within or across these lines simply receive true again.
                    brMenuLevelS2147.IsVisible = brMenuLevelS2148.IsVisible = brMenuLevelS2150.IsVisible = brMenuLevelS2151.IsVisible = brMenuLevelS2152.IsVisible = brMenuLevelS2154.IsVisible = brSystemSupp2155.IsVisible = brusreport2156.IsVisible = brusreport2157.IsVisible = brusreport2158.IsVisible = brusreport2160.IsVisible = brusreport2161.IsVisible = brusreport2162.IsVisible = brusreport2164.IsVisible = true;
                    brPersonalAd2510.IsVisible = brHRTBlockDe2548.IsVisible = brHRTBlockDe2550.IsVisible = brHRTBlockDe2551.IsVisible = brHRTBlockDe2552.IsVisible = brHRTBlockDe2554.IsVisible = brHRTBlockDe2583.IsVisible = brHRTBlockDe2584.IsVisible = true;
                    brOmnesys2744.IsVisible = brOmnesys2744.IsEnabled = brOmnesys2746.IsVisible = brOmnesys2746.IsEnabled = brOmnesys2743.IsVisible = brOmnesys2743.IsEnabled = brOmnesys2747.IsEnabled = brOmnesys2748.IsEnabled = brOmnesys2747.IsVisible = brOmnesys2748.IsVisible = brPersonalAd2764.IsVisible = true;
                    brPersonalAd2764.IsEnabled = brPersonalAd2764.IsVisible = braddonpart22504.IsVisible = brPersonalAd2031.IsVisible = brperadd22947.IsVisible = true;
                    brExportUtil2823.IsVisible = false;
                    break;
                case "FRRSS-0001":
                    brPersonalAd2566.IsVisible = brPersonalAd2587.IsVisible = brNOWFrontEn2571.IsVisible = true;
                    break;
                case "IFC-000001":
                    brPersonalAd2189.IsVisible = brPersonalAd2392.IsVisible = true;
                    break;
                case "DTK-000001":
                    brMoneyMaker2526.IsVisible = brMoneyMaker2527.IsVisible = brMoneyMaker2524.IsVisible = brMoneyMaker2523.IsVisible = brMoneyMaker2522.IsVisible = brExportUtil2521.IsVisible = true;
                    break;
                case "PUR-000001":
                    brExportUtil2521.IsVisible = brExportUtil2575.IsEnabled = brExportUtil2575.IsVisible = true;
                    brClientMast1380.IsVisible = false;
                    brBOLTWebFro2502.IsVisible = brBOLTWebFro2499.IsVisible = brBOLTWebFro2497.IsVisible = brBOLTWebFro2496.IsVisible = brExportUtil2495.IsVisible = true;
                    brMoneyMaker2526.IsVisible = brMoneyMaker2527.IsVisible = brMoneyMaker2524.IsVisible = brMoneyMaker2523.IsVisible = brMoneyMaker2522.IsVisible = true;
                    br_4qt12dtru2582.IsVisible = br_4qt12dtru2581.IsVisible = br_4qt12dtru2580.IsVisible = br_4qt12dtru2578.IsVisible = br_4qt12dtru2577.IsVisible = br_4qt12dtru2576.IsVisible = true;
                    break;
                case "PCS-000001":
                    brPersonalAd2189.IsVisible = true;
                    break;
                case "ACML-00001":
                    brPersonalAd2189.IsVisible = brPersonalAd2637.IsVisible = true;
                    break;
                case "ACM-000001":
                    brPersonalAd2189.IsVisible = true;
                    break;
                case "TBS-000001":
                    brClientMast1380.IsVisible = false;
                    brPersonalAd2392.IsVisible = true;
                    break;
                case "MCS-000001":
                    brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = brAddonUtili1374.IsVisible = brPersonalAd2670.IsVisible = true;
                    break;
                case "ISF-000001":
                    brPersonalAd2392.IsVisible = true;
                    break;
                case "RKG-000001":
                    brPersonalAd2189.IsVisible = true;
                    break;
                // Nine licences share this body, whose only effect is hiding brClientMast1380.
                case "TBC-000001":
                case "REN-000001":
                case "SHD-000001":
                case "KCP-000001":
                case "RMSB-00001":
                case "RMC-000001":
                case "NSC-000001":
                case "RSC-000001":
                case "VCO-000001":
                    brClientMast1380.IsVisible = false;
                    break;
                case "ASK-000001":
                    brPersonalAd2187.IsVisible = brPersonalAd2737.IsVisible = true;
                    break;
                case "HEP-000001":
                    brPersonalAd2189.IsVisible = true;
                    brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = true;
                    break;
                case "LMS-000001":
                    brClientMast1380.IsVisible = false;
                    brExportUtil2575.IsVisible = true;
                    break;
                case "MKK-000001":
                    brPersonalAd2211.IsVisible = true;
                    break;
                case "ICC-000001":
                    brperadd22940.IsVisible = true;
                    break;
                case "SSL-000001":
                    brdelaypay2083.IsVisible = false;
                    // This is the only step that changes an entry's text rather than its state,
                    // giving brdelaypay2099 a new label for this licence. brdelaypay2083, which
                    // the NSB-000001, IND-000001 and FOR-000001 cases show, is hidden here
                    // instead.
                    brdelaypay2099.Content = "Import FT Master";
                    brPersonalAd2189.IsVisible = brPersonalAd2685.IsVisible = brdelaypay2099.IsVisible = brPersonalAd2082.IsVisible = brPersonalAd2707.IsVisible = brPersonalAd2738.IsVisible = brPersonalAd2770.IsVisible = brPersonalAd2879.IsVisible = true;
                    brPersonalAd2843.IsVisible = brPersonalAd2850.IsEnabled = brPersonalAd2850.IsVisible = true;
                    break;
                case "SMI-000001":
                    brperadd22999.IsEnabled = brperadd22999.IsVisible = true;
                    break;
                // Unlisted licences get only the earlier shared blocks plus the closing brokerage
                // rule below.
                default:
                    break;
            }

            // This runs after the switch, so it overrides any case for these two entries. For
            // every licence except these three, the two brokerage entries end up shown. That
            // includes a null licence and the value set on internal builds. For the three excluded
            // licences, the entries keep whatever state earlier steps left them in. For WELTEZA-000001
            // and UTI-000001 that means they are not forced on here, even though GLT-000001 sets
            // nothing for them in its case.
            if (app.lcLicVal != "WELTEZA-000001" && app.lcLicVal != "UTI-000001" && app.lcLicVal != "GLT-000001") {
                // Example: with licence DTK-000001 the switch touches neither entry, and this line
                // shows both. With UTI-000001 they are visible only if the URL block showed them;
                // otherwise they keep their prior state.
                brBrokerageM2416.IsVisible = brBrokerageM2412.IsVisible = true;
            }
        }
    }
}
