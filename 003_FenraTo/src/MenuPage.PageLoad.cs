/*
 * Decides at page load which bar items of the menu page stay visible, based on the license value
 * in app.lcLicVal, the current URL, two Helper conditions, the database id and the logged-in user.
 * getMenuString turns the license value into a comma-separated list of BarItem names. PageLoad
 * fills the header texts, then hides every bar item whose name starts with neither "bs" nor "bt"
 * and appears in neither that list nor a fixed list of names that are always allowed. It then
 * calls further menu routines and ends with AssignViewMenu, which trims the menu again for a
 * "View" database. All steps after SendErrorMail share one try block, so any exception skips every
 * later step and is shown and logged instead.
 */
#pragma warning disable 1591

namespace FenraTo {
    using DevExpress.Xpf.Bars;
    using System.Windows;
    using System.Windows.Controls;
    using System;
    using DevExpress.Xpf.Utils;
    using System.Windows.Markup;
    
    public partial class MenuPage : System.Windows.Controls.UserControl, System.Windows.Markup.IComponentConnector {
    
        /// <summary>
        /// Maps a license value to the BarItem names that license unlocks, as one comma-separated
        /// string. Callers test membership with String.Contains on the whole string, not by
        /// splitting it, so the order of names and repeated names make no difference. An unknown
        /// license falls to the default and gets an empty string, which leaves only the
        /// always-allowed items and the "bs"/"bt" items once PageLoad hides the rest.
        /// </summary>
        private String getMenuString(string Firmnumber) {
            // The match is exact and case-sensitive, because switch on a string compares with
            // ordinal equality. A null value matches no case and reaches the default.
            switch (Firmnumber) {
                case "WELTEZA-000001":
                    // The two literals joined with + form a single constant string, so a name
                    // placed at the join still needs its comma on the left-hand side.
                    return "brPersonalAd2374,brPaymentReq2375,brPaymentReq2376,brPersonalAd2026,brPersonalAd2029,brQuanevoData904,brMultiFirmC1134,brMainReport501,brContractNo2111,brContractNo1708,brExportUtil1531,brOmnesys2176,brSystemSupp2126,brImpindfile2324,brGeneralUti919,brAddonUtili983,brDayToDay113,brGeneralDed1312," + "britsmbreak1435,britsmbreak1437,brPersonalAd2187,brDayToDay150,brCashBankPa1505,brAddonUtili2439,brGeneralUti1636,braddonpart22430,brDayToDay113,brGeneralDed1176,brCorporateB1306,brPersonalAd2392,brMainReport1635,brMainReport541,brfinasip1903,brGeneralMas2666,brPersonalAd2676";
                case "ABR-000001":
                    return "brExportUtil1531,brOmnesys2176";
                case "GEPL-00001":
                    return "brExportUtil1531,brOmnesys2176,brExportUtil2181,brGeneralMas1650,brGeneralMas2313";
                case "MUL-000001":
                    return "brSystemSupp2126,brImpindfile2328";
                case "FWSL-00001":
                    return "brPersonalAd2374,brPaymentReq2375,brPaymentReq2376";
                case "WAY-000001":
                    // Some lists, such as this one, name the same item twice; that is harmless,
                    // because only containment is tested.
                    return
                        "brPersonalAd2026,brPersonalAd2026,brImpindfile2341,brSystemSupp2403,brExportUtil1531,brOmnesys1591,brSystemSupp643,bryearend1416";
                case "CSL-000001":
                    return "brPersonalAd2374,brPaymentReq2376,brclistats996,brDayToDay150,brCashBankPa1505,brMainReport501,brContractNo2111,brAddonUtili983,brGeneralUti919,brDayToDay113,brGeneralDed1176,brCorporateB1177,brCorporateB1306,brCorporateB1308,brCorporateB1310,brCorporateB1560,brDividendAl1429,brDividendAl1431,brQuanevoData318,brDpPoolDeta331,brHoldingDet334,brDayToDay137,brDematStock827,brDematStock854,brclistats1195,brMainReport530,brChequePrin531,brAddonUtili1410,brGeneralUti919,brCorporateB2519,brSystemSupp2126,brImpindfile2341,brPersonalAd2187";
                case "ASB-000001":
                    return "brMISReports1128,brDebtorsCre2125";
                case "TSS-000001":
                    return "brMainReport821,brConsentNot1261";
                case "ACM-000001":
                    return "brPersonalAd2072,brPersonalAd2189";
                case "BOB-000001":
                    return "brPersonalAd2189,brPersonalAd2189";
                case "GSL-000001":
                    return "brMasters14,brBrokerageM2412,brBrokerageM2416,brBrokerageM15,brBrokerageM21";
                case "HEMB-00001":
                // Two stacked case labels share one return, so both license values unlock exactly
                // the same items.
                case "HEP-000001":
                    return "brMasters14,brBrokerageM2412,brBrokerageM2416,brftmenu1125";
                case "BAJ-000001":
                    return "brGeneralUti749,brExportUtil1531,brOmnesys2176,brOmnesys1591,brOmnesys1601,brOmnesys1849";
                case "IDBI-00001":
                    return "brMISReports1128,brDebtorsCre1837";
                case "ALD-000001":
                    return "brMasters28,brCompanyMas2712";
                case "IFC-000001":
                    return "brPersonalAd2374,brPaymentReq2375,brPaymentReq2376,brDayToDay146,brcashrecadd147,brDayToDay150,brCashBankPa1505";
                // This is by far the longest list, built from several literals joined with +. The
                // trailing comma after the last name just leaves an empty entry at the end, which
                // containment ignores.
                case "UTI-000001":
                    return
                        "brPersonalAd2021,brPSGLInterf2208,brPSGLInterf2209,brPersonalAd2028,brPersonalAd2039,brMainReport1541,braudtrep2040,braudtrep2041,braudtrep2042,braudtrep2043,braudtrep2044,brPersonalAd2183,brImpMarStat,brclisplit1394,brclisplit1391,brclisplit1392,brMasters36,brClientMast1380,brclisplit2112,brPersonalAd2186,brPersonalAd2026,brMainReport501,brContractNo2111,brContractNo1708,brSystemSupp643,bryearend1416,brSystemSupp659,brMenuLevelS2147,brMenuLevelS2148,brMenuLevelS2150,brMenuLevelS2151,brMenuLevelS2152,brMenuLevelS2154,brPersonalAd2211,brSystemSupp2155,brusreport2156,brusreport2157,brusreport2158,brusreport2160,brusreport2161,brusreport2162,brusreport2164,brMainReport481,brDayToDay113,brGeneralDed1312,britsmbreak1435,brGeneralUti919,brAddonUtili983,brGeneralUti688,brDeleteUtil2369,brMISReports567,brStampCharg568,brStampCharg570,brAddonUtili866,brPersonalAd2392,brPersonalAd2374,brPaymentReq2376,brPersonalAd2393,brQuanevoData293,brVallanWise1695,brClientMast1258,brGeneralUti749,brExportUtil1227,brAsianCERCF1611,brMasters36," +
                        "brMasters2,brMasters11,brMasters14,brMasters955,brMasters44,brMasters48,brMasters48_A,brDayToDay113,brGeneralDed120,brGeneralDed1312,brDayToDay146,brDayToDay150,brQuanevoData164,brQuanevoData194,brClientWise199,brClientWise203,brQuanevoData257,brQuanevoData293,brQuanevoData338,brQuanevoData900,brQuanevoData901,brQuanevoData904,brMainReport536,brMainReport537,brMISReports546,,brMISReports787,brMISReports976,brMISReports1319,brMISReports1331,brMISReports553,brMISReports980,brMISReports1128,brMISReports1368,brMISReports1985,brMISReports1989,brMISReports596,brSystemSupp2126,brGeneralUti919,brGeneralUti1636,brGeneralUti688,brGeneralUti749,bsItmGenUtl,brClientMast1396,brFirmIncorp1658,brFirmIncorp2646,brGeneralMas2647,brGeneralMas2661,brFirmIncorp6,brFirmIncorp8,brMasters11,brMasters12,brBrokerageM15,brBrokerageM21,brExtraCharg1212,brTerminalMa1218,brTerminalMa1220,brMasters1330,brGeneralMas49,brGeneralMas50,brGeneralMas51,brGeneralMas53,brGeneralMas54,brGeneralMas55,brGeneralMas875,brGeneralMas57,brGeneralMas58,brGeneralMas59,brGeneralMas61,brGeneralMas65,brGeneralMas1191,brGeneralMas1362,brGeneralMas62,brGeneralMas1438,brGeneralMas1450,brGeneralMas1347,brBankMaster1593,brBankMaster1595,brBankMaster1603,brGeneralMas2109,brGeneralMas1471,brGeneralMas1538,brGeneralMas1539,brGeneralMas1540,brGeneralMas1546,brGeneralMas1551,brGeneralMas1552,brGeneralMas1565,brGeneralMas1619,brGeneralMas1650,brGeneralMas1750,brGeneralMas1821,brGeneralMas1859,brGeneralMas1896,brGeneralMas1906,brGeneralMas1934,brMasters1358,brMasters67,brGeneralDed120,brGeneralDed1312,brDematStock827,brcashrecadd147,brcashrecadd1263,brCashBankPa151,brCashBankPa1505,brJournalDrC1824,brQuanevoData160,brStockExcha169,brStockExcha165,brStockExcha170,brClientWise203,brClientWise211,brClientWise1256,brScripWiseD264,brScripWiseD266,brVallanWise295,brFirmsProfi299,brVallanWise1691,brVallanWise1695,brVallanWise1718,brVallanWise1857,brBrokerageD339,brBrokerageD340,brBrokerageD341,brBrokerageD343,brBrokerageD346,brBrokerageD1688,brAccountGro441,brCashBankDe946,brMultiFirmC2418,brMultiFirmC1134,brContractNo2111,brMainReport1541,brbankreco1673,brbankreco1675,brMainReport538,brcashbkreg1160,brcashbkreg1162,brcashbkreg1193,brMainReport539,brClientBrok913,brMISReports547,brBranchHOBr927,brBranchHOBr1122,brfamcomp991,brfamcomp1378,brRegionalBr1326,brzonebrok1346,brDelBrokChe550,brclistats1356,brclistats1833,brDebtorsCre1834,brDebtorsCre2125,brDealerBrok1369,brDealerBrok1371,brIntroducer1988,brTeambrok1992,brMISReports1520,brBtnSettDetails,brImpindfile2321,brImpindfile2324,brSystemSupp849,brAddonUtili1239,braddonpart21819,brDeleteUtil799,brDeleteUtil797,brftmenu1170,brAsianCERCF1413,brftmenu1126,brftmenu1586,brPersonalAd2070,brFamilyGrou2010,brGeneralMas1009,brGeneralMas63,brDayToDay137,brFinancialS200,brClientWise199,brVallanWise296,brDayToDay156,brHoldingTra1629,brSystemSupp2402," +
                        // Additional Menus for SELF Data Entry
                        "brMainReport821,brConsentNot1261,brConsentNot1245," +
                        "brBrokerageM17,brBrokerageM19,brBrokerageM23,brBrokerageM25,brBrokerageM1831,brBrokerageM1550,brBrokerageM1211,brBrokerageM1843,brExtraCharg1613,brExtraCharg1641,brFirmIncorp3,brFirmIncorp5,brFirmIncorp1482,brGeneralMas2287,brGeneralMas1467,brGeneralMas2288,brGeneralMas2109,brGeneralMas2118,brGeneralMas2120,brGeneralMas49,brGeneralMas2122,brGeneralMas2123,brGeneralMas2285,brCommodityD1198,brCommodityD1200,brCashBankPa153,brnbfcfunds1513,brnbfcfunds1515,brCashBankPa1265,brCashBankPa2196,brCollateral142,brCollateral144,brDayToDay72,brDailyPurch84,brDailyPurch89,brDailyPurch830,brDematStock854,brPowerofAtt1458,brDematStock1855,brDividendAl1429,brDividendAl1431,brCorporateB1306,brCorporateB1308,brCorporateB1310,brCorporateB1560,brDayToDay75,brInternalMa1143,brDayToDay69,brshdemat813,brshphysic125,brshdemat815,brDayToDay77,brBrokerageD344,brBrokerageD347,brBrokerageD348,brFinancialS202,brFinancialS1203,brClientWise216,brClientWise228,brAgeingAnal224,brCglobal229,brglnocade235,brglnocade237,brglnocade1338,brArbitrageO2479,brCglobal1007,brStockExcha175,brglnocade1315,brglnocade1338,bryearend1416,brFamilyWise363,brFamilyWise377,brFinancialD1510,brMultiFirmC1136,brMultiFirmC2418,brClientWise216,brClientWise228,brCglobal229,brstglnopos2463,brstglnopos2465,brstglnopos2467,brCglobal1007,brStockExcha175,brScripWiseD292,brVallanWise306,brClientWise216,brstglnopos2463,brstglnopos2463,brstglnopos2465,brstglnopos2467,brStockExcha175,brcashbkreg1725,brCashBankPa2194,brMainReport513,brcoleqca526,brcoleqca528,brMainReport481,brContractNo1708,brDematRecon499,brMainReport1635,brShareRegis1441,brShareRegis2198,brShareRegis1441,brShareRegis1443,brShareRegis1488,brShareRegis1581,brMainReport1644,brConsentNot1206,brSEBIInspec1702,brMainReport485,brMISReports548,brAuditUserC593,brAuditUserC1292,brAuditUserC2299,brMISReports791,brMISReports572,brRegionalBr1322,brRegionalBr1322,brClientBrok1120,brClientBrok1274,brBrokerageD339,brClientBrok1706,brclistats996,brclistats1195,brclistats1360,brclistats1813,brMISReports583,brDebtorsCre1837,brMISReports1349,brFirmBroker555,brIntroducer1986,brRegionalBr1322,brSpanMargin1154,brSpanMargin1156,brFirmsProfi297,brgltrcader1336,brIntroducer1986,brSstemSupp2401,brexpindfl2349,brexpindfl2367,brexpindfl2368,brexpindfl2346,brexpindfl2351,brexpindfl2352,brexpindfl2360,brImpindfile2325,brImpindfile2333,brImpindfile2335,brImpindfile2337,brImpindfile2338,brSystemSupp634,brSystemSupp835,bryearend644,bryearend646,bryearend648,bryearend845,brGeneralDed1457,bryearend924,brSystemSupp672,brImpindfile2325,brImpindfile2322,brImpindfile2327,brImpindfile2328,brImpindfile2329,brImpindfile2330,brImpindfile2331,brImpindfile2332,brImpindfile2336,brMISReports559,brMenuLevelS2146,brMenuLevelS2147,brMenuLevelS2148,brMenuLevelS2150,brMenuLevelS2151,brMenuLevelS2152,brMenuLevelS2154,brSystemSupp673,brSystemSupp916,brAddonUtili866,brAddonUtili983,brAddonUtili1348,brbulkdel1632,brbulkdel1634,brAddonUtili1401,brAddonUtili2429,braddonpart21786,brdemflconv999,brAddonUtili2428,brDeleteUtil1187,brDeleteUtil2369,brNOWFrontEn2371,brNOWFrontEn2371,brExportUtil2181,brftmenu2302,brPortfolioE1747,brValteToFro2098,brValteToFro2177,brNOWFrontEn2371,brOmnesys1849,brExportUtil2373,brAdjustPrep725,brppcheque2493,brImportUtil2370,brImportUtil742,brImportUtil744,brImportUtil746,brQuanevoData902,brGlobalRepo184,brGlobalRepo189,brAddonUtili868,brMainReport530,brChequePrin531,brValteToFro2179," +
                        "brDayToDay103,brNewItem104,brCashBankPa1512,brDayToDay141,brDayToDay82,brDematStock871,brCorporateB1177,brGeneralDed1176,brDayToDay1142,brDayToDay128,brClientWise221,brClientWise841,brCglobal234,brScripWiseD274,brQuanevoData362,brScripWiseD271,brScripWiseD1778,brSglobal280,brscnofo281,brscnofo283,brscnofo285,brSglobal1008,brQuanevoData164,brStockExcha179,brStockExcha183,brMainReport525,brMainReport496,brMainReport541,brfinasip1903,brMainReport524,brBranchHOBr929,brClientBrok915,brClientBrok1646,brMISReports554,brRegionalBr1320,brMISReports801,brTeambrok1990,brExportData630,brSystemSupp629,brAddonUtili1397,brExportUtil2305,brOmnesys2176,brExportUtil1531,brgenclass728,brGeneralUti709,brgenclass1168,brGeneralUti737,braddonpart21907,brImpindfile2341,brAsianCERCF1611,braddonpart22504,brglnocade239,brClientWise208,brCglobal255,brScgcade276,brScripWiseD265,brExportUtil1124,brExportUtil1232,brExportUtil2097,brCglobal1250,brQuanevoData318,brDpPoolDeta323,brDeliveryOu326,brAddonUtili1135,brClientMast37,brgenclass1363,";
                case "FIN-000001":
                    return "brPersonalAd2186";
                case "EBL-000001":
                    return "brPersonalAd2398";
                case "MLS-000001":
                    return "brImpindfile2556,brexpindfl2541,brImpindfile2333,brSystemSupp643,brGeneralDed1457";
                case "IND-000001":
                    return "brExportUtil1531,brOmnesys2176,brExportUtil2181,brPersonalAd2082,brdelaypay2083";
                case "MCS-000001":
                    return "brMainReport501,brContractNo2111,brContractNo1708";
                case "RAG-000001":
                    return "brPersonalAd2024";
                case "ACC-000001":
                    return "brGeneralUti749,brExportUtil1531,brOmnesys2176";
                case "GCL-000001":
                    return "brPersonalAd2078,brBtnDuplicateMobile,brBtnDuplicateEmail,brMainReport821,brConsentNot1261";
                case "FRRSS-0001":
                    return "brMainReport501,brContractNo2111,brContractNo1708,brQuanevoData293,brVallanWise296,brFirmsProfi299,brExportUtil2181,brQuanevoData194,brClientWise841,brShortTermL2559,brCglobal255,brMainReport501,brContractNo2111,brDayToDay113,brGeneralDed1176,brCorporateB1177,brCorporateB1306,brCorporateB1308,brCorporateB1310,brCorporateB1560,brDividendAl1429,brDividendAl1431,brCglobal229,brCglobal1311,brCglobal234,brCglobal1250,brCglobal785,brCglobal1007,brCglobal1469,brShortTermL2559,brCglobal245,brCglobal250,brCglobal255,brgltrcader1334,brgltrcader1336,brglnocade235,brglnocade237,brglnocade1315,brglnocade1338,brglnocade1453,brglnocade239,brArbitrageO1425,brArbitrageO2479,brArbitrageO2481,bralcader251,bralcader1375,brMISReports546,brClientBrok1274,brMainReport1541,brGeneralDed1176,brExportUtil1232,brPortfolioE1749,brGeneralDed1312,britsmbreak1435,britsmbreak1437,brExportUtil2305,brNOWFrontEn2445,brNOWFrontEn2446,brNOWFrontEn2447,brNOWFrontEn2449,brNOWFrontEn2450,brNOWFrontEn2371,brNOWFrontEn2451,brNOWFrontEn2452,brNOWFrontEn2454,brNOWFrontEn2455,brNOWFrontEn2456,brNOWFrontEn2457,brNOWFrontEn2471,brNOWFrontEn2472,brNOWFrontEn2547,brExportUtil1124,brftmenu1126,brftmenu1169,brftmenu1170,brftmenu1586,brftmenu1414,brftmenu2168,brftmenu2170,brftmenu2171,brftmenu2172,brftmenu2174,brftmenu2302,brMasters48,brGeneralMas1191,brMISReports1128,brDebtorsCre1834,brftmenu2563";
                case "ISF-000001":
                    return "brDayToDay113,brGeneralDed1312,britsmbreak1435,britsmbreak1437,brMainReport501,brContractNo2111,brContractNo1708,brExportUtil2181,brGeneralUti709,brgenclass728,brAdjustPrep725,brGeneralUti749";
                case "REN-000001":
                    return "brExportUtil2305,brNOWFrontEn2371";
                case "AUM-000001":
                    return "brQuanevoData194,brClientWise841,brCglobal1250,brArbitrageO2479";
                case "SEPT-00001":
                    return "brExportUtil2373";
                case "SSL-000001":
                    return "brHoldingTra2529";
                case "TOT-000001":
                    return "brMainReport821,brConsentNot1261";
                case "GLT-000001":
                    return "brGeneralUti749,brExportUtil1227,brAsianCERCF1413,brPersonalAd2392";
                case "JCS-000001":
                // Shares the list with the case above it. The JCS value is also one of the values
                // that PageLoad extends with an extra name.
                case "BSS-000001":
                    return "brSystemSupp643,brGeneralDed1457";
                default:
                    // An empty result is not an error here. It simply means no license-specific
                    // items survive the hiding loop.
                    return "";
            }
        }
        
        /// <summary>
        /// Builds the visible menu in a fixed order. Header and toolbar images come first, then the
        /// menu list for the license and the URL, then the hiding loops. After that come the
        /// condition and security routines, then the address, clock and theme, and finally the
        /// view-only trimming. Each later step works on whatever the earlier steps left visible.
        /// </summary>
        public void PageLoad() {
            // Runs outside the try block, so an exception thrown here is not caught and logged by
            // this method. It passes to the caller, and none of the page setup below runs.
            SendErrorMail();
            try {
                // The top dock and the four shortcut and login-detail images are only ever made
                // visible here, when SessionLimit is positive. With zero or a negative limit they
                // keep whatever visibility they already had.
                if (SessionLimit > 0) {
                    TopDockControl.Visibility = Visibility.Visible;
                    imgShortCutMenu.Visibility = Visibility.Visible;
                    imgSpreadsheet.Visibility = Visibility.Visible;
                    imglogindetailMenu.Visibility = Visibility.Visible;
                    imglogindetail.Visibility = Visibility.Visible;
                }
                CustomOption();
                string menuStr = "";
                // Names in this list survive both hiding loops for every license. It is a plain
                // string, so the same containment test applies to it, and its duplicates and the
                // entry written with a leading space are still found.
                string stringViewOnly = "brMasters67,brQuanevoData293,brQuanevoData338,brBrokerageD1688,brExportUtil1124,brftmenu1586,brQuanevoData904,brMultiFirmC1134,brVallanWise1691,brMISReports980,brclistats1813,brclistats1833,brPersonalAd2068,brPersonalAd2070,brGeneralUti749,brExportUtil1124,brftmenu1586,brPersonalAd2063,brPersonalAd2381,brSystemSupp629,brExportData632,brexpindfl2368,brGeneralUti919,brAddonUtili2428,brMultiFirmC1136,brBrokerageD347,brQuanevoData338,brFirmBroker555,brExportUtil1531,brOmnesys1849,brAddonUtili2438,brGeneralUti688,brDeleteUtil2369,brMISReports590,brAuditUserC2299,brSystemSupp2126,brImpindfile2323,brSystemSupp2403,brMainReport2317,brSEBIQtrlyR2490,brSEBIInspec2640,brMasters955,brPersonalAd2094,brExtraCharg2417,brExtraCharg2462,brExtraCharg2474,brSystemSupp2608,brGeneralUti1701,brSEBIInspec2620,brSEBIInspec2621,brSEBIInspec2623,brSEBIInspec2624,brSEBIInspec2627,brSEBIInspec2629, brSEBIInspec2631,brSEBIInspec2625,brGeneralUti1701,brSEBIInspec2628,brSEBIInspec2632,brSEBIInspec2633,brClientMast2567,brMasters36,brexpindfl2351,brExportData630,brSEBIInspec2641,brClientMast1380,brclisplit1382,brExtraCharg2638,brDayToDay113,brGeneralDed120,brHoldingTra2476,brMasters2,brFirmIncorp2651,brExtraChargFinacle,brFirmIncorp2646,brExtraCharg2462,brExtraCharg2474,brSEBIInspec2634,brSEBIInspec2665,brGeneralDed2662,brBrokerageD2655,brImpindfile2331,brexpindfl2541,brDebtorsCre1834,brMISReports1128,brPowerofAtt1458,brDematStock871,brDayToDay137,brClientBrok1274,brExtraCharg2614,brFirmIncorp2652,brMISReports583,brSEBIInspec2675,brImpindfile2701,brMISReports546,brexpindfl2368,brExportData632,brImpindfile2735,brGeneralUti2716,braddon32740,brImpindfile2330,brSEBIInspec2753,brSystemSupp2686,brPersonalAd2061,brGeneralDed1176,brDayToDay113";

                // The outer negation adds the extra names unless every test inside holds. For
                // example, with a license value equal to any of the first three compared codes the
                // first && operand is false, so the negation is true and the names are appended
                // whatever the day. Otherwise the day, as a yyyyMMdd number, is compared with two
                // fixed cutoffs: one cutoff applies to one license value only, the other to every
                // license. A day before the relevant cutoff also appends the names.
                if (!(app.lcLicVal != "RAG-000001" && app.lcLicVal != "CAP-000001" && app.lcLicVal != "SWS-000001" && 
                    (app.lcLicVal != "ALD-000001" || Convert.ToInt64(System.DateTime.Today.ToString("yyyyMMdd")) >= 20190415) && Convert.ToInt64(System.DateTime.Today.ToString("yyyyMMdd")) >= 20190430)) {
                    // The appended text starts with a comma, so the first new name stays separate
                    // from the last existing one.
                    stringViewOnly += ",brMISReports2298,brInspection2756,brInspection2757,brInspection2758,brInspection2759,brInspection2760,brGeneralDed1176,brDayToDay113";
                }

                txtCmpnyName.Text = CurrentCompany.Telnofen + " - " + CurrentCompany.FinancialYear;
                bbVersion.Content = AppResources.SoftwareVersion + "/" + AppResources.DLLVersion;
                // The label shows "Branch" only when OleClass is true, and "HO" otherwise. For
                // example, OleClass true with gcUserid "U1" gives "Branch-Login U1".
                bbUserName.Content = ((CurrentUser.OleClass == true) ? "Branch" : "HO") + "-Login " + app.gcUserid;
                menuStr = getMenuString(app.lcLicVal);
                // The name is appended with no comma. For the two license values with no case in
                // getMenuString the list becomes just that name. For JCS it is joined onto the
                // last existing name, and containment still finds both.
                if ((app.lcLicVal == "AMG-000001") || (app.lcLicVal == "PLHO-00001") || (app.lcLicVal == "JCS-000001")) menuStr = menuStr + "brExportUtil2181";

                // IndexOf > 0 needs the host text to occur after the first character of the URL.
                // When it does, the list is replaced outright, so the license list and the extra
                // name above no longer count.
                if (app.Current_Url.IndexOf("203.0.113.3") > 0)
                    menuStr = "brMasters36,brClientMast1216,brFrontEndLi1678,brFrontEndLi2114,brPersonalAd2086,brLdEquateOp2087,brLdEquateOp2088,brLdEquateOp2089,brLdEquateOp2090,brLdEquateOp2182,brGeneralUti749,brExportUtil2097,brValteToFro2098,brValteToFro2177,brValteToFro2179";
                // When the URL contains this other host, or either Helper condition holds, the
                // hiding loop is skipped and every bar item keeps its visibility. In that branch
                // DisableMenu runs only when that host is absent from the URL.
                if ((app.Current_Url.IndexOf("203.0.113.24") > 0) || Helper.EntPriseCond() || Helper.MyCondition()) {
                    if (app.Current_Url.IndexOf("203.0.113.24") == -1) DisableMenu();
                }
                else {
                    // A "View" database skips the hiding loop entirely, so all items stay visible
                    // here. AssignViewMenu then removes just its own two names at the end.
                    if (app.DBId != "View") {
                        foreach (BarItem menuBar in BarManager1.Items) {
                            // The Length > 2 test comes first and && short-circuits, so
                            // Substring(0, 2) is never reached on a name shorter than two
                            // characters. Names of two characters or fewer are never hidden. For
                            // example, "bsItmGenUtl" stays because of its prefix, and
                            // "brMasters14" stays if either list contains that text.
                            if (menuBar.Name.Length > 2 && menuBar.Name.Substring(0, 2) != "bs" && menuBar.Name.Substring(0, 2) != "bt" && !menuStr.Contains(menuBar.Name) && !stringViewOnly.Contains(menuBar.Name)) menuBar.IsVisible = false;
                        }
                    }
                    // Runs on every path through this branch, including a "View" database, after
                    // the hiding loop has finished.
                    DisableMenu();
                }

                // Applies the same hiding rule a second time for one license, for users where
                // OleClass is not true and whose upper-cased id differs from a fixed id. This
                // covers the paths above that skipped the loop, such as the Helper conditions or a
                // "View" database.
                if (app.lcLicVal == "GEPL-00001" && CurrentUser.OleClass != true && app.gcUserid.ToUpper() != "LDBO") {
                    foreach (BarItem menuBar in BarManager1.Items) {
                        if (menuBar.Name.Length > 2 && menuBar.Name.Substring(0, 2) != "bs" && menuBar.Name.Substring(0, 2) != "bt" && !menuStr.Contains(menuBar.Name) && !stringViewOnly.Contains(menuBar.Name)) menuBar.IsVisible = false;
                    }
                    // The chained assignment evaluates from the right, so both items end up
                    // enabled and visible even when the loop above has just hidden them.
                    brMasters48_A.IsEnabled = brMasters48_A.IsVisible = brMasters48_B.IsEnabled = brMasters48_B.IsVisible = true;
                }
                // These three routines run only after the license filtering, so they start from
                // the set of items that the loops left visible.
                MenuVisibleCond();
                MenuLevelSecurity();
                EnableClientMenu();

                fillAddress();
                SetCurrTime();
                // Theme_ItemClick is called with a null sender and null arguments, so it must not
                // rely on either when it is reached this way.
                if (DevExpress.Xpf.Core.ApplicationThemeHelper.ApplicationThemeName != null)
                    Theme_ItemClick(null, null);
                // Called last, so the view-only hiding is the final change PageLoad makes to the
                // menu.
                AssignViewMenu();
            }
            catch (Exception ex) {
                // The method name comes from reflection at run time, so the message and the log
                // entry below both report PageLoad itself.
                AppControls.MessageHelper.Show("Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
                // The same exception is logged with its stack trace after the message box, which
                // keeps a record even though the message only shows ex.Message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// For a "View" database, sets the shared view-only flag, collapses two toolbar images and
        /// hides the items named in its own local list. Any other DBId leaves everything unchanged.
        /// </summary>
        private void AssignViewMenu() {
            // This local list is separate from the one in PageLoad. Both of its names are always
            // allowed there, so in "View" mode they are shown by PageLoad and then hidden here.
            String stringViewOnly = "brSystemSupp2126,brSystemSupp629";
            if (app.DBId == "View") {
                // Sets a shared setting on AppControls.MySettings, so other code reading ViewOnly
                // sees it once this method has run.
                AppControls.MySettings.ViewOnly = true;
                // Only two of the images that PageLoad may have shown are collapsed. The
                // spreadsheet and login-detail images keep their visibility.
                imgShortCutMenu.Visibility = Visibility.Collapsed;
                imglogindetailMenu.Visibility = Visibility.Collapsed;
                foreach (BarItem menuBar in BarManager1.Items) {
                    // Uses the same Length > 2 and containment test as PageLoad but without the
                    // "bs"/"bt" exemption, so any item whose name is contained in the list is
                    // hidden.
                    if (menuBar.Name.Length > 2 && stringViewOnly.Contains(menuBar.Name)) menuBar.IsVisible = false;
                }
            }
        }
    }
}

#pragma warning restore 1591
