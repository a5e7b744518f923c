#pragma warning disable CS1591

namespace FenraTo
{
    public partial class MenuPage
    {
        /// <summary>
        /// Works in place on the page's row controls and returns nothing. Apart from the four rows
        /// the else branch sets true, it never makes a row visible again, so rows it hides stay
        /// hidden unless other code resets them.
        /// </summary>
        private void CustomOption()
        {
            // Both conditions must hold for any change. Because && short-circuits, the URL is
            // searched only when Helper.MyCondition() is false, and IndexOf returning -1 means the
            // substring was not found. Example: if the URL contains the substring, IndexOf returns
            // a non-negative index, the test fails, and every row keeps its current visibility.
            if (!Helper.MyCondition() && app.Current_Url.IndexOf("203.0.113.24") == -1)
            {
                // Exactly one of the two branches runs. The first runs only for this one license
                // value, and any other value falls to the else branch.
                if (app.lcLicVal == "IBL-000001")
                {
                    // Chained assignments evaluate right to left, each assigning false and passing
                    // that value on, so a whole line acts as one bulk hide. The order of names
                    // within a chain has no visible effect.
                    brGeneralMas2661.IsVisible = brAddonUtili1374.IsVisible = brClientMast1779.IsVisible = false;
                    // Hides the broadest set for this license value. Some rows named here are
                    // hidden again on the next line or after the branch, which only reassigns the
                    // same false value.
                    braddonpart21766.IsVisible = braddonpart21908.IsVisible = braddonpart21947.IsVisible = braddonpart22002.IsVisible = braddonpart22504.IsVisible = braddonpart22505.IsVisible = brAddonUtili1374.IsVisible = brAddonUtili2439.IsVisible = brArbitrageO2479.IsVisible = brBrokerageM2412.IsVisible = brBrokerageM2416.IsVisible = brBrokerageM2558.IsVisible = brCashBankPa2196.IsVisible = brGeneralMas2312.IsVisible = brclisplit1391.IsVisible = brclisplit1392.IsVisible = brclisplit1394.IsVisible = brclisplit2696.IsVisible = brclisplit2112.IsVisible = brCorporateB2519.IsVisible = brExportUtil2495.IsVisible = brExportUtil2521.IsVisible = brExportUtil2575.IsVisible = brGeneralMas2118.IsVisible = brGeneralMas2287.IsVisible = brGeneralMas2288.IsVisible = brGeneralMas2290.IsVisible = brGeneralMas2292.IsVisible = brGeneralMas2295.IsVisible = brGeneralMas2314.IsVisible = brImpindfile2324.IsVisible = brMasters2592.IsVisible = brMenuLevelS2147.IsVisible = brMenuLevelS2148.IsVisible = brMenuLevelS2150.IsVisible = brMenuLevelS2151.IsVisible = brMenuLevelS2152.IsVisible = brMenuLevelS2154.IsVisible = brMultiFirmC2418.IsVisible = brNBFCLetter2037.IsVisible = brNBFCLetter2038.IsVisible = brNBFCLetter2379.IsVisible = brNOWFrontEn2571.IsVisible = brNOWFrontEn2573.IsVisible = brPersonalAd2021.IsVisible = brPersonalAd2023.IsVisible = brPersonalAd2025.IsVisible = brPersonalAd2026.IsVisible = brPersonalAd2027.IsVisible = brPersonalAd2028.IsVisible = brPersonalAd2029.IsVisible = brPersonalAd2031.IsVisible = brPersonalAd2036.IsVisible = brPersonalAd2045.IsVisible = brPersonalAd2069.IsVisible = brPersonalAd2076.IsVisible = brPersonalAd2077.IsVisible = brPersonalAd2078.IsVisible = brPersonalAd2081.IsVisible = brPersonalAd2082.IsVisible = brPersonalAd2091.IsVisible = brPersonalAd2183.IsVisible = brPersonalAd2184.IsVisible = brPersonalAd2185.IsVisible = brPersonalAd2186.IsVisible = brPersonalAd2187.IsVisible = brPersonalAd2189.IsVisible = brPersonalAd2210.IsVisible = brPersonalAd2211.IsVisible = brPersonalAd2221.IsVisible = brPersonalAd2222.IsVisible = brPersonalAd2390.IsVisible = brPersonalAd2391.IsVisible = brPersonalAd2392.IsVisible = brPersonalAd2393.IsVisible = brPersonalAd2394.IsVisible = brPersonalAd2398.IsVisible = brPersonalAd2399.IsVisible = brPersonalAd2400.IsVisible = brPersonalAd2404.IsVisible = brPersonalAd2566.IsVisible = brPersonalAd2585.IsVisible = brPersonalAd2586.IsVisible = brPersonalAd2587.IsVisible = brPersonalAd2588.IsVisible = brPersonalAd2637.IsVisible = brPersonalAd2659.IsVisible = brPersonalAd2660.IsVisible = brPersonalAd2669.IsVisible = brPSGLInterf2208.IsVisible = brPSGLInterf2209.IsVisible = brDalvezoRe2215.IsVisible = brDalvezoRe2216.IsVisible = brDalvezoRe2218.IsVisible = brDalvezoRe2219.IsVisible = brDalvezoRe2220.IsVisible = brDalvezoRe2271.IsVisible = brDalvezoRe2385.IsVisible = brDalvezoRe2386.IsVisible = brDalvezoRe2387.IsVisible = brDalvezoRe2636.IsVisible = brRelIntra2388.IsVisible = brRelIntra2389.IsVisible = brShareRegis2198.IsVisible = brstampbifur2395.IsVisible = brstampbifur2396.IsVisible = brstampbifur2397.IsVisible = brSystemSupp2155.IsVisible = brSystemSupp2401.IsVisible = brSystemSupp2403.IsVisible = brSystemSupp2658.IsVisible = brusreport2156.IsVisible = brusreport2157.IsVisible = brusreport2158.IsVisible = brusreport2160.IsVisible = brusreport2161.IsVisible = brusreport2162.IsVisible = brusreport2164.IsVisible = PersonalAd2183.IsVisible = PersonalAd2221.IsVisible = brGeneralMas2666.IsVisible = brPersonalAd2676.IsVisible = false;
                    // Hides a second group in the same branch, including brBrokerageD2663 and
                    // brBrokerageD2664, which the else branch instead shows. A row added here
                    // stays hidden only for this license value.
                    brPSGLInterf2208.IsVisible = brPSGLInterf2209.IsVisible = brNBFCLetter2037.IsVisible = brNBFCLetter2038.IsVisible = brNBFCLetter2379.IsVisible = braudtrep2040.IsVisible = braudtrep2041.IsVisible = braudtrep2042.IsVisible = braudtrep2043.IsVisible = braudtrep2044.IsVisible = brparaset2046.IsVisible = brparaset2047.IsVisible = brparaset2048.IsVisible = brparaset2049.IsVisible = brparaset2050.IsVisible = brparaset2051.IsVisible = brparaset2052.IsVisible = brparaset2053.IsVisible = brparaset2054.IsVisible = brparaset2055.IsVisible = brparaset2056.IsVisible = brDalvezoRe2215.IsVisible = brDalvezoRe2216.IsVisible = brDalvezoRe2218.IsVisible = brDalvezoRe2219.IsVisible = brDalvezoRe2220.IsVisible = brDalvezoRe2385.IsVisible = brDalvezoRe2386.IsVisible = brDalvezoRe2387.IsVisible = brDalvezoRe2271.IsVisible = brDalvezoRe2636.IsVisible = brRelIntra2388.IsVisible = brRelIntra2389.IsVisible = brDuplicateE2079.IsVisible = brDuplicateE2080.IsVisible = brdelaypay2083.IsVisible = brdelaypay2084.IsVisible = brdelaypay2099.IsVisible = brdelaypay2100.IsVisible = brdelaypay2085.IsVisible = brdelaypay2101.IsVisible = brBOLTWebFro2496.IsVisible = brBOLTWebFro2497.IsVisible = brBOLTWebFro2499.IsVisible = brBOLTWebFro2502.IsVisible = brMoneyMaker2522.IsVisible = brMoneyMaker2523.IsVisible = brMoneyMaker2524.IsVisible = brMoneyMaker2527.IsVisible = brMoneyMaker2526.IsVisible = br_4qt12dtru2576.IsVisible = br_4qt12dtru2577.IsVisible = br_4qt12dtru2578.IsVisible = br_4qt12dtru2580.IsVisible = br_4qt12dtru2581.IsVisible = br_4qt12dtru2582.IsVisible = brPersonalAd2670.IsVisible = brClientMast1779.IsVisible = brBrokerageD2663.IsVisible = brBrokerageD2664.IsVisible = brPersonalAd2843.IsVisible = brPersonalAd2764.IsVisible = brPersonalAd2770.IsVisible = brPersonalAd2778.IsVisible = brPersonalAd2822.IsVisible = brPersonalAd2850.IsVisible = brPersonalAd2879.IsVisible = brPersonalAd2923.IsVisible = false;
                }
                else
                {
                    brAddonUtili1374.IsVisible = false;
                    // Hides a smaller subset for every other license value. Rows hidden in the
                    // first branch but absent here, such as brClientMast1779, keep whatever
                    // visibility they already had.
                    brGeneralMas2312.IsVisible = brNBFCLetter2379.IsVisible = brGeneralMas2314.IsVisible = brGeneralMas2292.IsVisible = brGeneralMas2290.IsVisible = brGeneralMas2295.IsVisible = brDalvezoRe2271.IsVisible = brPersonalAd2399.IsVisible = brDalvezoRe2387.IsVisible = brPersonalAd2400.IsVisible = brPersonalAd2404.IsVisible = brPersonalAd2021.IsVisible = brPersonalAd2023.IsVisible = brPersonalAd2027.IsVisible = brPersonalAd2028.IsVisible = brPersonalAd2029.IsVisible = brPersonalAd2404.IsVisible = brPersonalAd2036.IsVisible = brPersonalAd2045.IsVisible = brPersonalAd2031.IsVisible = brPersonalAd2210.IsVisible = brPersonalAd2211.IsVisible = brPersonalAd2189.IsVisible = brPersonalAd2221.IsVisible = brPersonalAd2222.IsVisible = brPersonalAd2390.IsVisible = brPersonalAd2391.IsVisible = brPersonalAd2393.IsVisible = brPersonalAd2069.IsVisible = brPersonalAd2076.IsVisible = brPersonalAd2077.IsVisible = brPersonalAd2078.IsVisible = brPersonalAd2081.IsVisible = brPersonalAd2082.IsVisible = brPersonalAd2086.IsVisible = brPersonalAd2091.IsVisible = brPersonalAd2184.IsVisible = brPersonalAd2185.IsVisible = brPersonalAd2186.IsVisible = brPersonalAd2187.IsVisible = brPersonalAd2398.IsVisible = brPersonalAd2399.IsVisible = brPersonalAd2400.IsVisible = brBrokerageM2412.IsVisible = brBrokerageM2416.IsVisible = brClientMast2415.IsVisible = brdelaypay2084.IsVisible = brdelaypay2099.IsVisible = brdelaypay2100.IsVisible = brdelaypay2085.IsVisible = brdelaypay2101.IsVisible = brPersonalAd2566.IsVisible = brPersonalAd2585.IsVisible = brPersonalAd2587.IsVisible = brExportUtil2521.IsVisible = braddonpart22504.IsVisible = braddonpart22505.IsVisible = brPersonalAd2588.IsVisible = brMasters2592.IsVisible = brPersonalAd2637.IsVisible = brDalvezoRe2636.IsVisible = brBrokerageM2558.IsVisible = brGeneralMas2666.IsVisible = brGeneralMas2666.IsVisible = brPersonalAd2676.IsVisible = brPersonalAd2670.IsVisible = brPersonalAd2843.IsVisible = brPersonalAd2923.IsVisible = false;
                    // These two rows are forced visible here, the opposite of the first branch, so
                    // their state depends on which license value is active.
                    brBrokerageD2663.IsVisible = brBrokerageD2664.IsVisible = true;
                    // Together with the two lines below, this leaves both brClientMast2875 and
                    // brClientMast2876 visible and enabled. Splitting the pairs across lines does
                    // not matter, since each of the four properties is set to true exactly once.
                    brClientMast2875.IsVisible = true;
                    brClientMast2876.IsEnabled = true;
                    brClientMast2875.IsEnabled = brClientMast2876.IsVisible = true;
                }

                // Runs after either branch, so rows listed here and below are hidden for every
                // license value whenever the outer conditions hold. A row that must be hidden
                // regardless of license belongs in these lines rather than in a branch.
                brPersonalAd2510.IsVisible = brHRTBlockDe2548.IsVisible = brHRTBlockDe2550.IsVisible = brHRTBlockDe2551.IsVisible = brHRTBlockDe2552.IsVisible = brHRTBlockDe2554.IsVisible = false;
                // Overlaps both branches for brPersonalAd2676, and overlaps the first branch for
                // brPersonalAd2659, 2660 and 2669. Since every value is false, the overlap cannot
                // change the outcome.
                brPersonalAd2589.IsVisible = brsubcharge2590.IsVisible = brsubcharge2591.IsVisible = brPersonalAd2612.IsVisible = brPersonalAd2643.IsVisible = brPersonalAd2645.IsVisible = brPersonalAd2644.IsVisible = brPersonalAd2649.IsVisible = brPersonalAd2650.IsVisible = brPersonalAd2660.IsVisible = brPersonalAd2659.IsVisible = brPersonalAd2669.IsVisible = brPersonalAd2676.IsVisible = brGeneralMas2671.IsVisible = false;
                // These are the last assignments, so any row listed here ends hidden even if a
                // branch set it true. A row meant to be shown must not appear in these trailing
                // lines.
                braudtrep2042.IsVisible = braudtrep2043.IsVisible = braudtrep2044.IsVisible = brPersonalAd2685.IsVisible = brPersonalAd2764.IsVisible = brPersonalAd2707.IsVisible = brPersonalAd2738.IsVisible = brPersonalAd2770.IsVisible = brSEBIInspec2772.IsVisible = brPersonalAd2879.IsVisible = brSEBIInspec2799.IsVisible = brperadd22940.IsVisible = brperadd22947.IsVisible = false;
            }
        }
    }
}
