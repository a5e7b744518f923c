/*
 * Turns the exchange book types chosen in cboExchangeBooktype into an SQL filter fragment, and
 * starts the asynchronous cash-equivalent balance request for the brSEBIInspec2871 option.
 * FormatComboString rewrites the combo text from the current selection. PrepareExchangeOption then
 * splits that text into "exchange-group-vallan" entries and builds one clause per entry. It picks
 * column names, and which group codes pass, from the class-level OptionType and the table alias it
 * is given. These methods share fields such as strInnerQuery, TraTyp, selectstring and exch with
 * the rest of the partial class. brSEBIInspec2871 reads dates and check boxes from the form, sets
 * IsLoading and subscribes mClient_getCashEquivalentBalanceCompleted before it sends the request.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Utils.Menu;
using FenraTo.MainReportProxy;
using DevExpress.XtraReports.UI;
using System.Data;
using DevExpress.Xpf.Printing;
using System.Data.SqlClient;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Docking;


namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl
    {
        #region Local Variable
        #endregion


        /// <summary>
        /// Rewrites cboExchangeBooktype.Text so it matches the current selection. For two option
        /// types it builds a single "EXCHCODE-GROUPCODE-VALLAN" entry from SelectedItem. For every
        /// other option type it calls Helper.ExchBookSettle, but only when at least one item in
        /// _listSettlementEntity has NSelect set.
        /// </summary>
        private void FormatComboString()
        {
            // For these two option types the text comes from SelectedItem alone, and the NSelect
            // flags are not consulted.
            if (OptionType.Equals("brGeneralDed1746") || OptionType.Equals("brCorporateB2678"))
            {

                // The as-cast leaves the selectstring field null when nothing is selected or the
                // item is not a getSettlementMaster, and that case takes the empty-text branch.
                selectstring = cboExchangeBooktype.SelectedItem as getSettlementMaster;
                if (selectstring != null)
                {
                    // Example: EXCHCODE "X", GROUPCODE "G" and VALLAN 5 give "X-G-5", the
                    // dash-separated form that PrepareExchangeOption splits back into three parts.
                    var str = selectstring.EXCHCODE + "-" + selectstring.GROUPCODE + "-" + selectstring.VALLAN;
                    cboExchangeBooktype.Text = str;
                }
                else
                {
                    // With empty text, PrepareExchangeOption finds no three-part entry and returns
                    // an empty string, so no exchange filter is applied.
                    cboExchangeBooktype.Text = string.Empty;
                }
            }
            else
            {
                // Only items flagged with NSelect count, and the list is used here only for its
                // count.
                List<getSettlementMaster> _itemlist = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList<getSettlementMaster>();
                if (_itemlist.Count > 0)
                {
                    exch = string.Empty;
                    int SettMonth = 0;
                    // exch is passed as both out arguments, so both outputs land in the same
                    // field; SettMonth is not read afterwards.
                    Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out SettMonth, "");
                }
                else
                {
                    // With no NSelect flag set, the text is cleared so that no exchange clause is
                    // produced.
                    cboExchangeBooktype.Text = string.Empty;
                }
            }
        }
        /// <summary>
        /// Returns " and (...) " holding one parenthesised clause per valid combo entry, joined by
        /// "or", or an empty string when no clause was built. The result is also left in the
        /// strInnerQuery field.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            // strInnerQuery is a field that clauses are appended to, so it must be reset here or
            // clauses from an earlier call would be carried into this filter.
            strInnerQuery = string.Empty;
            // Maps the transaction type text to the TraTyp code, which only the brBrokerageD344,
            // brMISReports791 and brMainReport485 branches read. "All" gives an empty TraTyp,
            // which leaves out the saudatype condition. Any other text leaves TraTyp with its
            // earlier value.
            if (cboTransType.Text == "All")
                TraTyp = string.Empty;
            else if (cboTransType.Text == "Normal")
                TraTyp = "N";
            else if (cboTransType.Text == "Custodian")
                TraTyp = "C";
            else if (cboTransType.Text == "B/F")
                TraTyp = "B/";
            else if (cboTransType.Text == "EX")
                TraTyp = "EX";
            else if (cboTransType.Text == "AS")
                TraTyp = "AS";

            // When FormatComboFlag is false, the text is rebuilt first so the split below sees the
            // current selection; when it is true, the existing text is used as it stands.
            if (!FormatComboFlag)
            {
                FormatComboString();
            }
            // Entries in the combo text are separated by ';'; each entry is handled on its own.
            string[] _acceptableString = cboExchangeBooktype.Text.Split(';');
            if (_acceptableString.Length > 0)
            {
                foreach (string str in _acceptableString)
                {
                    string _strnew = str;
                    // Example: "X-G-1.50" splits into ["X", "G", "1.50"]. Entries with fewer than
                    // three parts build no clause.
                    string[] _stringlist = _strnew.Split('-');
                    for (int i = 0; i < _stringlist.Length; i++)
                        _stringlist[i] = _stringlist[i].Replace("'", "''");
                    if (_stringlist.Length > 2)
                    {
                        decimal _vallan;
                        // Vallan is placed in the SQL without quotes, so it must parse as a
                        // number. An entry that does not parse is skipped whole through continue.
                        // NumberStyles.Number accepts surrounding spaces and thousands separators,
                        // so " 1,000.50" parses to 1000.50.
                        if (!decimal.TryParse(_stringlist[2].Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, out _vallan))
                            continue;
                        // Rewritten with the invariant culture so the decimal point is '.' and no
                        // group separators remain; "1,000.50" becomes "1000.50".
                        _stringlist[2] = _vallan.ToString(CultureInfo.InvariantCulture);
                    }
                    if (_stringlist.Length > 2)
                    {
                        // These five option types use the Exchcode, Egroup and Vallan columns.
                        // Under either alias, both inner branches append the same clause, so every
                        // group code adds a clause.
                        if (OptionType == "brShareRegis1441" || OptionType == "brAddonUtili1304" || OptionType == "brDematStock822" || OptionType.Equals("brAddonUtili1415") || OptionType.Equals("brDematStock824"))
                        {
                            // The alias test ignores case through ToUpperInvariant, so "demat" and
                            // "Demat" both match.
                            if (_Alias.ToUpperInvariant() == "DEMAT")
                            {
                                // Throughout this method, the group codes FU, YF, YE and FB are
                                // tested as one set against all other codes.
                                if (_stringlist[1].Trim() != "FU" && _stringlist[1].Trim() != "YF" && _stringlist[1].Trim() != "YE" && _stringlist[1].Trim() != "FB")
                                {
                                    // Example: alias "demat" and entry "X-G-5" append " (
                                    // demat.Exchcode = 'X' and demat.Egroup = 'G' and demat.Vallan
                                    // = 5 ) or".
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                            else
                            {
                                if (_stringlist[1].Trim() != "FU" && _stringlist[1].Trim() != "YF" && _stringlist[1].Trim() != "YE" && _stringlist[1].Trim() != "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                        }
                        else if (OptionType == "brShareRegis1443")
                        {
                            // brShareRegis1443 uses the cExchcode, cBooktypecode and nVallan
                            // columns. With the alias TBLPOATONBFCBEN, every group code adds a
                            // clause. With any other alias, only FU, YF, YE and FB entries do, and
                            // other entries add nothing.
                            if (_Alias.ToUpperInvariant() == "TBLPOATONBFCBEN")
                            {
                                if (_stringlist[1].Trim() != "FU" & _stringlist[1].Trim() != "YF" & _stringlist[1].Trim() != "YE" & _stringlist[1].Trim() != "FB")
                                {
                                    // Example: entry "X-G-5" with alias "tblPoaToNbfcBen" appends
                                    // " ( tblPoaToNbfcBen.cExchcode = 'X' and
                                    // tblPoaToNbfcBen.cBooktypecode = 'G' and
                                    // tblPoaToNbfcBen.nVallan = 5 ) or".
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                            else
                            {
                                // With this alias, only the FU, YF, YE and FB set passes.
                                if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                        }
                        else if (OptionType == "brMarginPled2937")
                        {
                            // brMarginPled2937 follows the same rules as brShareRegis1443, with
                            // TBLCLIMARPLEDGE as the alias that admits every group code.
                            if (_Alias.ToUpperInvariant() == "TBLCLIMARPLEDGE")
                            {
                                if (_stringlist[1].Trim() != "FU" & _stringlist[1].Trim() != "YF" & _stringlist[1].Trim() != "YE" & _stringlist[1].Trim() != "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                            else
                            {
                                // With any other alias, only FU, YF, YE and FB entries add a
                                // clause.
                                if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                        }
                        else if (OptionType == "brShareRegis1488")
                        {
                            // brShareRegis1488 follows the same rules, with TBLNOTIONPLTOPL as the
                            // alias that admits every group code.
                            if (_Alias.ToUpperInvariant() == "TBLNOTIONPLTOPL")
                            {
                                if (_stringlist[1].Trim() != "FU" & _stringlist[1].Trim() != "YF" & _stringlist[1].Trim() != "YE" & _stringlist[1].Trim() != "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                            else
                            {
                                // With any other alias, only FU, YF, YE and FB entries add a
                                // clause.
                                if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.cExchcode = '{1}' and {2}.cBooktypecode = '{3}' and {4}.nVallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                        }
                        else if (OptionType == "brBrokerageD344" || OptionType == "brMISReports791" || OptionType == "brMISReports791~")
                        {
                            // For these option types, the alias SAUDA admits every group code, and
                            // any other alias admits only FU, YF, YE and FB. In each case, a
                            // non-empty TraTyp adds a saudatype condition to the clause.
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                if (_stringlist[1].Trim() != "FU" & _stringlist[1].Trim() != "YF" & _stringlist[1].Trim() != "YE" & _stringlist[1].Trim() != "FB")
                                {
                                    if (TraTyp != string.Empty)
                                    {
                                        // Example: alias "sauda", entry "X-G-5" and TraTyp "N"
                                        // append " ( sauda.Exchcode = 'X' and sauda.Egroup = 'G'
                                        // and sauda.Vallan = 5 and sauda.saudatype ='N' ) or".
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} and {6}.saudatype ='{7}' ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2], _Alias, TraTyp);
                                    }
                                    else
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                    }
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    if (TraTyp != string.Empty)
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} and {6}.saudatype ='{7}' ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2], _Alias, TraTyp);
                                    }
                                    else
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                    }
                                }
                            }
                            else
                            {
                                // With any other alias, only the FU, YF, YE and FB set passes, and
                                // the saudatype condition still depends on TraTyp.
                                if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    if (TraTyp != string.Empty)
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} and {6}.saudatype ='{7}' ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2], _Alias, TraTyp);
                                    }
                                    else
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                    }
                                }
                            }
                        }
                        else if (OptionType == "brMainReport485")
                        {
                            // brMainReport485 applies the same alias, group-code and TraTyp rules
                            // as the brokerage branch above.
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                if (_stringlist[1].Trim() != "FU" & _stringlist[1].Trim() != "YF" & _stringlist[1].Trim() != "YE" & _stringlist[1].Trim() != "FB")
                                {
                                    if (TraTyp != string.Empty)
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} and {6}.saudatype ='{7}' ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2], _Alias, TraTyp);
                                    }
                                    else
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                    }
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    if (TraTyp != string.Empty)
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} and {6}.saudatype ='{7}' ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2], _Alias, TraTyp);
                                    }
                                    else
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                    }
                                }
                            }
                            else
                            {
                                // With any other alias, only FU, YF, YE and FB entries add a
                                // clause.
                                if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    if (TraTyp != string.Empty)
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} and {6}.saudatype ='{7}' ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2], _Alias, TraTyp);
                                    }
                                    else
                                    {
                                        strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                    }
                                }
                            }
                        }

                        else if (OptionType == "brMISReports583")
                        {
                            // brMISReports583 never adds a saudatype condition. With the alias
                            // SAUDA every entry yields a clause, and with any other alias only FU,
                            // YF, YE and FB entries do.
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                if (_stringlist[1].Trim() != "FU" & _stringlist[1].Trim() != "YF" & _stringlist[2].Trim() != "YE" & _stringlist[2].Trim() != "FB")
                                {
                                    // The format reuses {0} for all three column prefixes and
                                    // leaves arguments 2 and 4 unused. The output still matches
                                    // the other branches, because arguments 0, 2 and 4 all hold
                                    // _Alias.
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {0}.Egroup = '{3}' and {0}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                                else if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                            else
                            {
                                // With any other alias, only the FU, YF, YE and FB set passes.
                                if (_stringlist[1].Trim() == "FU" || _stringlist[1].Trim() == "YF" || _stringlist[1].Trim() == "YE" || _stringlist[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, _stringlist[0].Trim(), _Alias, _stringlist[1].Trim(), _Alias, _stringlist[2]);
                                }
                            }
                        }
                    }
                }
                // Each clause ends in " or". Substring drops the final "or" and keeps the space
                // before it, and the rest is wrapped. Example: two clauses give " and ( (
                // a.Exchcode = 'X' ... )  or ( a.Exchcode = 'Y' ... )  ) ". When no clause was
                // built, the string stays empty and callers append nothing.
                if (strInnerQuery.Length > 0) strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            // The same value stays in strInnerQuery for code that reads the field.
            return strInnerQuery;
        }
        /// <summary>
        /// Starts the cash-equivalent balance request. When tcZoomOption is "brSEBIInspec2871Zoom",
        /// it asks for the single day tdZoomTranDt. Any other value sends the range from the two
        /// date pickers. The reply arrives in mClient_getCashEquivalentBalanceCompleted.
        /// </summary>
        private void brSEBIInspec2871(String tcZoomOption, DateTime tdZoomTranDt)
        {
            // The display text is passed through Helper.year4Dig and then parsed exactly as
            // dd/MM/yyyy with en-GB rules. Text that does not fit throws a FormatException before
            // any request is sent.
            tdTranDt = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // In zoom mode, the date passed in replaces the picker date in the tdTranDt field.
            if (tcZoomOption == "brSEBIInspec2871Zoom") tdTranDt = tdZoomTranDt;
            // This parse also throws on To-date text that does not fit dd/MM/yyyy, which stops the
            // method before the request.
            DateTime tcToTranDt = DateTime.ParseExact(Helper.year4Dig(dtToTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // IsChecked is a nullable bool. Converting it gives 1 when checked and 0 when
            // unchecked, and a null state also gives 0.
            int tnShowdetailed = Convert.ToInt32(chkDel.IsChecked);
            int tnIncCustodian = Convert.ToInt32(chkIncCustodian.IsChecked);
            int tnNewfrmt = Convert.ToInt32(chkNewFormat.IsChecked);
            int tnSummaryrpt = Convert.ToInt32(chkSummFile.IsChecked);
            // The account type and exchange option are sent as the combo text, without any change.
            string tcAcType = ccboFirmnumber.Text;
            int tnExclProadj = Convert.ToInt32(chkExclpro.IsChecked);
            int tnInclFDREpon = Convert.ToInt32(chkInclFDREPN.IsChecked);
            int tnOnlyComm = Convert.ToInt32(chkOnlyComm.IsChecked);
            string tcExchOp = ccboExchOp.Text;
            int tnGrossDrCr = Convert.ToInt32(chkGrossDrCr.IsChecked);

            // IsLoading is set before the call, so the loading state covers the whole asynchronous
            // request.
            IsLoading = true;
            // A new client is created on every call. The handler is subscribed before the async
            // call starts so that the completion event reaches
            // mClient_getCashEquivalentBalanceCompleted.
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getCashEquivalentBalanceCompleted += new EventHandler<getCashEquivalentBalanceCompletedEventArgs>(mClient_getCashEquivalentBalanceCompleted);
            // In zoom mode, tdTranDt is sent as both the from and the to date. Otherwise the
            // pickers' DateTime values are sent. In both cases tcZoomOption is passed as the ninth
            // and as the last argument.
            if (tcZoomOption == "brSEBIInspec2871Zoom")
                mClient.getCashEquivalentBalanceAsync(tdTranDt, tdTranDt, tnShowdetailed, tnIncCustodian, tnNewfrmt, tnSummaryrpt, tcAcType, tnExclProadj, tcZoomOption, tnInclFDREpon, tnOnlyComm, tcExchOp, tnGrossDrCr, tcZoomOption);
            else
                mClient.getCashEquivalentBalanceAsync(dtTransaction.DateTime, dtToTransaction.DateTime, tnShowdetailed, tnIncCustodian, tnNewfrmt, tnSummaryrpt, tcAcType, tnExclProadj, tcZoomOption, tnInclFDREpon, tnOnlyComm, tcExchOp, tnGrossDrCr, tcZoomOption);
        }
    }
}
