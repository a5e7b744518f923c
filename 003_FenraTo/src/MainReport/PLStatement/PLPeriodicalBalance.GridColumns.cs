using AppControls;
using System;
using System.Windows;
using System.Windows.Input;
using System.Reflection;
using FenraTo.LDErrorWriter;
using System.Management;
using TalteTra;
using DevExpress.Xpf.Charts;
using GridColumn = DevExpress.Xpf.Grid.GridColumn;
using RibbonHomeTabGroups = DevExpress.Xpf.Docking.DockLayoutManager;

namespace FenraTo.MainReport.PLStatement
{
    public partial class PLPeriodicalBalance
    {
        #region Grid Column Generate
        /// <summary>
        /// Picks one layout per option code and then makes a single Generate call. The six strings
        /// are parallel: segment i of each describes column i. Every string in a branch must
        /// therefore have the same number of pipe-separated parts and keep the same order. If
        /// lcOptionType matches no branch, the fields keep whatever values they already held and
        /// Generate still runs with them.
        /// </summary>
        void GridColumnGenerator()
        {
            try
            {
                // A fresh SearchBox is created on every call, so no generator state carries over
                // from an earlier layout.
                grdColumnGenerate = new SearchBox();
                lcLastFinYear = (Convert.ToDouble(CurrentCompany.FinancialYear.Substring(0, CurrentCompany.FinancialYear.IndexOf("-"))) - 1).ToString()
                                + "-" + (Convert.ToDouble(CurrentCompany.FinancialYear.Substring(CurrentCompany.FinancialYear.IndexOf("-") + 1)) - 1).ToString();
                #region Profit and Loss Statement 19
                if (lcOptionType == "PLStatemen1917")
                {
                    // Seven headers: code, name, then net and final figures for the current year
                    // and for lcLastFinYear, then Variance. With "2023-2024" the third header
                    // reads "2023-2024 Net Figure".
                    lcFieldHeader = "A/C Code|Account Name|" + CurrentCompany.FinancialYear
                                    + " Net Figure|" + CurrentCompany.FinancialYear
                                    + " Final Figure|" + lcLastFinYear
                                    + " Net Figure|" + lcLastFinYear
                                    + " Final Figure|Variance";

                    // Field names line up one-to-one with the seven headers above; the NPREV*
                    // fields sit under the lcLastFinYear headers.
                    lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE";
                    lnColumnWidth = "100|250|150|150|150|150|150";
                    // C is set on the two code/name columns and N2 on the five figure columns,
                    // matching the C/N prefixes of the field names.
                    lcDataType = "C|C|N2|N2|N2|N2|N2";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    // Summary flags are on only for the five figure columns; code and name get
                    // none.
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y";
                }

                #endregion
                #region Profit and Loss Statement 26
                else if (lcOptionType == "PLStatemen2682")
                {
                    // Same layout as the previous branch plus an eighth column, State, bound to
                    // CSTATE.
                    lcFieldHeader = "A/C Code|Account Name|" + CurrentCompany.FinancialYear
                                    + " Net Figure|" + CurrentCompany.FinancialYear
                                    + " Final Figure|" + lcLastFinYear
                                    + " Net Figure|" + lcLastFinYear
                                    + " Final Figure|Variance|State";
                    lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE|CSTATE";
                    lnColumnWidth = "100|250|150|150|150|150|150|150";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|C";
                    // The State column is still generated and bound but flagged N, so it starts
                    // hidden. It also has no summary and is typed C like the other text fields.
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|N";
                }
                #endregion
                #region Balance Sheet 19
                else if (lcOptionType == "BalanceShe1923")
                {
                    // Headers match the first profit and loss layout, but the second column binds
                    // CACCOUNTTYPE while its header still reads Account Name.
                    lcFieldHeader = "A/C Code|Account Name|" + CurrentCompany.FinancialYear
                                    + " Net Figure|" + CurrentCompany.FinancialYear
                                    + " Final Figure|" + lcLastFinYear
                                    + " Net Figure|" + lcLastFinYear
                                    + " Final Figure|Variance";

                    lcFieldName = "CACCOUNTCODE|CACCOUNTTYPE|NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE";
                    lnColumnWidth = "100|250|150|150|150|150|150";
                    lcDataType = "C|C|N2|N2|N2|N2|N2";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y";
                }
                #endregion
                #region Schedule General Fixed Assets
                else if (lcOptionType == "Schedule1920")
                {
                    // Eleven headers: code, name and type, the four net/final figures for both
                    // years, Variance, current and previous financial totals, and
                    // Liabilities-Asset.
                    lcFieldHeader = "A/C Code|Account Name|Account Type|" + CurrentCompany.FinancialYear
                                    + " Net Figure|" + CurrentCompany.FinancialYear
                                    + " Final Figure|" + lcLastFinYear
                                    + " Net Figure|" + lcLastFinYear
                                    + " Final Figure|Variance|" + CurrentCompany.FinancialYear
                                    + " Curr. Fin Total|" + lcLastFinYear
                                    + " Prev. Fin Total|Liabilities-Asset";

                    lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|CACCOUNTTYPE|NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE|NFINTYPETOTAL|NPREVFINTYPETOTAL|CLIABASSET";
                    // Widths are narrower than in the seven-column layouts so that the eleven
                    // columns fit; Variance gets 100 against 120 for its neighbours.
                    lnColumnWidth = "90|220|120|120|120|120|100|120|120|120|120";
                    lcDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|C";
                    // Only the last column, CLIABASSET, is hidden; the other ten show.
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|N";
                }
                #endregion

                #region Profit and Loss Statement 16
                else if (lcOptionType == "PLStatemen1919")
                {
                    // Monthly layout running April to March. Each month and each quarter adds
                    // three consecutive columns: current Dr-Cr, previous Dr-Cr and variance. The
                    // quarter triple follows June, September, December and March. Five year totals
                    // close the row, giving 2 + 16×3 + 5 = 55 columns.
                    lcFieldHeader = "Account Code|Account Name|Apr Dr-Cr.|Apr Prev  Dr-Cr.|Apr Variance|May Dr-Cr.|May Prev Dr-Cr.|May Variance|" +
                                    "June Dr-Cr.|June Prev Dr-Cr.|June Variance|Qtr1 Dr-Cr.|Qtr1 Prev Dr-Cr.|Qtr1 Variance|July Dr-Cr.|July Prev Dr-Cr.|July Variance|" +
                                    "Aug Dr-Cr.|Aug Prev Dr-Cr.|Aug Variance|Sep Dr-Cr.|Sep Prev Dr-Cr.|Sep Variance|Qtr2 Dr-Cr.|Qtr2 Prev Dr-Cr.|Qtr2 Variance|" +
                                    "Oct Dr-Cr.|Oc t Prev Dr-Cr.|Oct Variance|Nov Dr-Cr.|Nov Prev Dr-Cr.|Nov Variance|Dec Dr-Cr.|Dec Prev Dr-Cr.|Dec Variance|" +
                                    "Qtr3 Dr-Cr.|Qtr3 Prev Dr-Cr.|Qtr3 Variance|Jan Dr-Cr.|Jan Prev Dr-Cr.|Jan Variance|Feb Dr-Cr.|Feb Prev Dr-Cr.|Feb Variance|" +
                                    "Mar Dr-Cr.|Mar Prev Dr-Cr.|Mar Variance|Qtr4 Dr-Cr.|Qtr4 Prev Dr-Cr.|Qtr4 Variance|Net Amt|Final Amt|Net Prev Amt|" +
                                    "Final Prev Amt|Variance";

                    // Field order must mirror the header order exactly, triple for triple:
                    // N<MON>DRCR, NPREV<MON>DRCR, N<MON>VARIANCE, then the quarter fields, then
                    // the five totals.
                    lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NAPRDRCR|NPREVAPRDRCR|NAPRVARIANCE|NMAYDRCR|NPREVMAYDRCR|NMAYVARIANCE|NJUNDRCR|NPREVJUNDRCR|" +
                                    "NJUNVARIANCE|NQTR1DRCR|NPREVQTR1DRCR|NQTR1VARIANCE|NJULDRCR|NPREVJULDRCR|NJULVARIANCE|NAUGDRCR|NPREVAUGDRCR|NAUGVARIANCE|" +
                                    "NSEPDRCR|NPREVSEPDRCR|NSEPVARIANCE|NQTR2DRCR|NPREVQTR2DRCR|NQTR2VARIANCE|NOCTDRCR|NPREVOCTDRCR|NOCTVARIANCE|NNOVDRCR|" +
                                    "NPREVNOVDRCR|NNOVVARIANCE|NDECDRCR|NPREVDECDRCR|NDECVARIANCE|NQTR3DRCR|NPREVQTR3DRCR|NQTR3VARIANCE|NJANDRCR|NPREVJANDRCR|" +
                                    "NJANVARIANCE|NFEBDRCR|NPREVFEBDRCR|NFEBVARIANCE|NMARDRCR|NPREVMARDRCR|NMARVARIANCE|NQTR4DRCR|NPREVQTR4DRCR|NQTR4VARIANCE|" +
                                    "NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE";

                    // Code gets 100 and name 250; every one of the remaining 53 columns gets 120.
                    lnColumnWidth = "100|250|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|" +
                                    "120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";

                    // Only the first two columns are C; all 53 monthly, quarterly and total
                    // columns are N2.
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|" +
                                    "N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                    // After the two leading Y flags, the Y|N|N pattern repeats 16 times. This
                    // shows only the current Dr-Cr of each month and quarter and hides its
                    // previous and variance columns. The tail Y|Y|N|N|N shows Net Amt and Final
                    // Amt and hides the previous-year totals and Variance.
                    lcColumnVisible = "Y|Y|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|Y|N|N|N";
                    // Summary is Y for all 55 columns, including the code and name columns, unlike
                    // the two-year layouts.
                    lcColumnSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                #endregion
                #region Balance Sheet 16
                else if (lcOptionType == "BalanceShe1925")
                {
                    // Same 55-column monthly layout as the profit and loss monthly branch. The
                    // only difference is that the second column is headed Description and bound to
                    // CACCOUNTTYPE.
                    lcFieldHeader = "Account Code|Description|Apr Dr-Cr.|Apr Prev  Dr-Cr.|Apr Variance|May Dr-Cr.|May Prev Dr-Cr.|May Variance|" +
                                 "June Dr-Cr.|June Prev Dr-Cr.|June Variance|Qtr1 Dr-Cr.|Qtr1 Prev Dr-Cr.|Qtr1 Variance|July Dr-Cr.|July Prev Dr-Cr.|July Variance|" +
                                 "Aug Dr-Cr.|Aug Prev Dr-Cr.|Aug Variance|Sep Dr-Cr.|Sep Prev Dr-Cr.|Sep Variance|Qtr2 Dr-Cr.|Qtr2 Prev Dr-Cr.|Qtr2 Variance|" +
                                 "Oct Dr-Cr.|Oc t Prev Dr-Cr.|Oct Variance|Nov Dr-Cr.|Nov Prev Dr-Cr.|Nov Variance|Dec Dr-Cr.|Dec Prev Dr-Cr.|Dec Variance|" +
                                 "Qtr3 Dr-Cr.|Qtr3 Prev Dr-Cr.|Qtr3 Variance|Jan Dr-Cr.|Jan Prev Dr-Cr.|Jan Variance|Feb Dr-Cr.|Feb Prev Dr-Cr.|Feb Variance|" +
                                 "Mar Dr-Cr.|Mar Prev Dr-Cr.|Mar Variance|Qtr4 Dr-Cr.|Qtr4 Prev Dr-Cr.|Qtr4 Variance|Net Amt|Final Amt|Net Prev Amt|" +
                                 "Final Prev Amt|Variance";

                    // Must stay aligned with the header list above; only the second field differs
                    // from the profit and loss monthly field list.
                    lcFieldName = "CACCOUNTCODE|CACCOUNTTYPE|NAPRDRCR|NPREVAPRDRCR|NAPRVARIANCE|NMAYDRCR|NPREVMAYDRCR|NMAYVARIANCE|NJUNDRCR|NPREVJUNDRCR|" +
                                 "NJUNVARIANCE|NQTR1DRCR|NPREVQTR1DRCR|NQTR1VARIANCE|NJULDRCR|NPREVJULDRCR|NJULVARIANCE|NAUGDRCR|NPREVAUGDRCR|NAUGVARIANCE|" +
                                 "NSEPDRCR|NPREVSEPDRCR|NSEPVARIANCE|NQTR2DRCR|NPREVQTR2DRCR|NQTR2VARIANCE|NOCTDRCR|NPREVOCTDRCR|NOCTVARIANCE|NNOVDRCR|" +
                                 "NPREVNOVDRCR|NNOVVARIANCE|NDECDRCR|NPREVDECDRCR|NDECVARIANCE|NQTR3DRCR|NPREVQTR3DRCR|NQTR3VARIANCE|NJANDRCR|NPREVJANDRCR|" +
                                 "NJANVARIANCE|NFEBDRCR|NPREVFEBDRCR|NFEBVARIANCE|NMARDRCR|NPREVMARDRCR|NMARVARIANCE|NQTR4DRCR|NPREVQTR4DRCR|NQTR4VARIANCE|" +
                                 "NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE";

                    // Widths match the profit and loss monthly layout: 100, 250, then 120 for each
                    // of the remaining 53 columns.
                    lnColumnWidth = "100|250|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|" +
                                 "120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";

                    // Data types match the profit and loss monthly layout: C for the first two
                    // columns, N2 for the rest.
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|" +
                                 "N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                    // Same visibility pattern as the profit and loss monthly layout: one visible
                    // column per monthly or quarterly triple, plus Net Amt and Final Amt.
                    lcColumnVisible = "Y|Y|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|Y|N|N|N";
                    // Every column carries a summary, as in the other monthly layouts.
                    lcColumnSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                #endregion
                #region Schedule Other Assets 17
                else if (lcOptionType == "Schedule1922")
                {
                    // This option reuses the profit and loss monthly layout unchanged, with
                    // CACCOUNTNAME in the second column.
                    lcFieldHeader = "Account Code|Account Name|Apr Dr-Cr.|Apr Prev  Dr-Cr.|Apr Variance|May Dr-Cr.|May Prev Dr-Cr.|May Variance|" +
                               "June Dr-Cr.|June Prev Dr-Cr.|June Variance|Qtr1 Dr-Cr.|Qtr1 Prev Dr-Cr.|Qtr1 Variance|July Dr-Cr.|July Prev Dr-Cr.|July Variance|" +
                               "Aug Dr-Cr.|Aug Prev Dr-Cr.|Aug Variance|Sep Dr-Cr.|Sep Prev Dr-Cr.|Sep Variance|Qtr2 Dr-Cr.|Qtr2 Prev Dr-Cr.|Qtr2 Variance|" +
                               "Oct Dr-Cr.|Oc t Prev Dr-Cr.|Oct Variance|Nov Dr-Cr.|Nov Prev Dr-Cr.|Nov Variance|Dec Dr-Cr.|Dec Prev Dr-Cr.|Dec Variance|" +
                               "Qtr3 Dr-Cr.|Qtr3 Prev Dr-Cr.|Qtr3 Variance|Jan Dr-Cr.|Jan Prev Dr-Cr.|Jan Variance|Feb Dr-Cr.|Feb Prev Dr-Cr.|Feb Variance|" +
                               "Mar Dr-Cr.|Mar Prev Dr-Cr.|Mar Variance|Qtr4 Dr-Cr.|Qtr4 Prev Dr-Cr.|Qtr4 Variance|Net Amt|Final Amt|Net Prev Amt|" +
                               "Final Prev Amt|Variance";

                    // Identical to the profit and loss monthly field list, so changes to one
                    // monthly layout must be copied here to keep them matching.
                    lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NAPRDRCR|NPREVAPRDRCR|NAPRVARIANCE|NMAYDRCR|NPREVMAYDRCR|NMAYVARIANCE|NJUNDRCR|NPREVJUNDRCR|" +
                                 "NJUNVARIANCE|NQTR1DRCR|NPREVQTR1DRCR|NQTR1VARIANCE|NJULDRCR|NPREVJULDRCR|NJULVARIANCE|NAUGDRCR|NPREVAUGDRCR|NAUGVARIANCE|" +
                                 "NSEPDRCR|NPREVSEPDRCR|NSEPVARIANCE|NQTR2DRCR|NPREVQTR2DRCR|NQTR2VARIANCE|NOCTDRCR|NPREVOCTDRCR|NOCTVARIANCE|NNOVDRCR|" +
                                 "NPREVNOVDRCR|NNOVVARIANCE|NDECDRCR|NPREVDECDRCR|NDECVARIANCE|NQTR3DRCR|NPREVQTR3DRCR|NQTR3VARIANCE|NJANDRCR|NPREVJANDRCR|" +
                                 "NJANVARIANCE|NFEBDRCR|NPREVFEBDRCR|NFEBVARIANCE|NMARDRCR|NPREVMARDRCR|NMARVARIANCE|NQTR4DRCR|NPREVQTR4DRCR|NQTR4VARIANCE|" +
                                 "NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE";

                    // Widths are the same 100, 250 and 53×120 as the other monthly layouts.
                    lnColumnWidth = "100|250|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|" +
                                 "120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";

                    // Types are the same: two C columns followed by 53 N2 columns.
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|" +
                                 "N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                    // Same visibility flags as the other monthly branches.
                    lcColumnVisible = "Y|Y|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|N|N|Y|Y|N|N|N";
                    // Every column carries a summary, as in the other monthly branches.
                    lcColumnSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                #endregion
                #region Profit and Loss Acount with Budget
                else if (lcOptionType == "PLStatemen1942")
                {
                    // The columns bound to NPREVNETFIGURE and NPREVFINALFIGURE are relabelled as
                    // budget columns. The year is joined directly to the label, so "2022-2023"
                    // yields "2022-2023Budget Net Figure".
                    lcFieldHeader = "A/C Code|Account Name|" + CurrentCompany.FinancialYear
                                    + " Net Figure|" + CurrentCompany.FinancialYear
                                    + " Final Figure|" + lcLastFinYear
                                    + "Budget Net Figure|" + lcLastFinYear
                                    + "Budget Final Figure|Variance";

                    // Field names, widths, types, visibility and summaries are the same as the
                    // first profit and loss layout; only the headers differ.
                    lcFieldName = "CACCOUNTCODE|CACCOUNTNAME|NNETFIGURE|NFINALFIGURE|NPREVNETFIGURE|NPREVFINALFIGURE|NVARIANCE";
                    lnColumnWidth = "100|250|150|150|150|150|150";
                    lcDataType = "C|C|N2|N2|N2|N2|N2";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y";
                }
                #endregion

                // Hands the six strings to SearchBox.Generate together with grConPBalance as the
                // target grid; the remaining arguments are fixed empty strings and false. This
                // runs after the if/else chain, so it happens for every option code, matched or
                // not.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConPBalance, "", false, "", "");
            }
            catch (Exception ex)
            {
                // Logs the message, stack trace and this method's name; the exception is not
                // rethrown, so the caller continues with the grid as it was.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region ComboBoxKeyEvent
        /// <summary>
        /// Space toggles the popup of a DevExpress ComboBoxEdit or LookUpEditBase: it closes an
        /// open popup and opens a closed one. Other keys and other control types do nothing. The
        /// sender is cast to Control first, so this handler expects to be attached only to
        /// Control-derived editors.
        /// </summary>
        void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            var control = (System.Windows.Controls.Control)sender;

            if (e.Key == Key.Space)
            {
                if (control is DevExpress.Xpf.Editors.ComboBoxEdit)
                {
                    var cmb = (DevExpress.Xpf.Editors.ComboBoxEdit)control;

                    if (cmb.IsPopupOpen)
                        cmb.ClosePopup();
                    else
                        cmb.ShowPopup();
                }
                else if (control is DevExpress.Xpf.Editors.LookUpEditBase)
                {
                    var cmb = (DevExpress.Xpf.Editors.LookUpEditBase)control;

                    if (cmb.IsPopupOpen)
                        cmb.ClosePopup();
                    else
                        cmb.ShowPopup();
                }
            }
        }
        #endregion

        /// <summary>
        /// Each call appends four rows to lstShortcutInfo without clearing it, then pushes the list
        /// into the ShortcutKeyInfo grid. Calling it more than once lists each shortcut again.
        /// </summary>
        private void ShortCutBind()
        {
            // Each row holds the action name in STr1, its key combination in STr2 and a
            // description in STr3; the next three rows use the same layout.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Zoom", STr2 = "F2", STr3 = "Finance Screen" });

            // FillGrid receives the complete list only after all four rows are added, so the grid
            // shows them in insertion order.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
    }
}
