/*
 * Part of the TrialBalance screen that sets up how it looks and behaves for the current
 * OptionType. ShortCutBind fills the shortcut list shown through ShortcutKeyInfo and adds colour
 * rules to one of two grid views. GetTitle builds the report heading from OptionType and the
 * company's financial year. DisposeDos detaches the combo-box key handlers. OptionType is the
 * shared switch that picks the variant in both ShortCutBind and GetTitle.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using AppControls;
using DevExpress.Office.Utils;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using LD.Report;
using TalteTra;
using Model;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>     
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        #region Function Shortcut Keys

        /// <summary>
        /// Nothing here clears lstShortcutInfo or the views' FormatConditions first, so a second
        /// call appends a second set of rows and rules.
        /// </summary>
        private void ShortCutBind()
        {
            // Each tbllds row holds a label in STr1, a key combination in STr2 and a description
            // in STr3; rows reach FillGrid in the order they are added.
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Ctrl + X", STr3 = "Export to Excel" });
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Ctrl + R", STr3 = "Refresh Data" });

            // Only PersonalAd2670 drops the Print row, leaving three rows (Excel, Refresh, Zoom).
            // FinancialS1203 gets five because it also adds SMS, and every other OptionType gets
            // four.
            if(OptionType != "PersonalAd2670")
            this.lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Ctrl + P", STr3 = "Print Option" });

            this.lstShortcutInfo.Add(new tbllds { STr1 = "Zoom", STr2 = "F2", STr3 = "Finance Screen" });

            if (OptionType == "FinancialS1203")
                this.lstShortcutInfo.Add(new tbllds { STr1 = "SMS", STr2 = "Ctrl + M", STr3 = "Send Sms" });
            // Runs after every conditional Add, so the grid receives the finished list.
            ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);


            // TrialBalan1914 is shown in the grouped view grVwGrpTrialBalanceView, and only that
            // view colours account names and codes. All other variants style grVwTrialBalanceView.
            if (OptionType == "TrialBalan1914")
            {
                // ACCTNAME takes its colour from the row's NBASE, with one brush for each of 0 to
                // 3; any other NBASE matches no rule and keeps the default colour.
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "ACCTNAME", Expression = "[NBASE] = 0 ", Format = new Format { Foreground = Brushes.Brown } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "ACCTNAME", Expression = "[NBASE] = 1 ", Format = new Format { Foreground = Brushes.Green } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "ACCTNAME", Expression = "[NBASE] = 2 ", Format = new Format { Foreground = Brushes.RoyalBlue } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "ACCTNAME", Expression = "[NBASE] = 3 ", Format = new Format { Foreground = Brushes.Red } });

                // The same four NBASE rules are repeated for CODE, so a row's code and name cells
                // share one colour.
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CODE", Expression = "[NBASE] = 0 ", Format = new Format { Foreground = Brushes.Brown } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CODE", Expression = "[NBASE] = 1 ", Format = new Format { Foreground = Brushes.Green } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CODE", Expression = "[NBASE] = 2 ", Format = new Format { Foreground = Brushes.RoyalBlue } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CODE", Expression = "[NBASE] = 3 ", Format = new Format { Foreground = Brushes.Red } });

                // Each amount column tests only its own value: a DRNETFIG of 150 shows red, while
                // 0 or a negative value keeps the default colour. Credit columns turn blue in the
                // same way.
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "DRNETFIG", Expression = "[DRNETFIG] > 0 ", Format = new Format { Foreground = Brushes.Red } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CRNETFIG", Expression = "[CRNETFIG] > 0 ", Format = new Format { Foreground = Brushes.Blue } });

                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "DRAMOUNT", Expression = "[DRAMOUNT] > 0 ", Format = new Format { Foreground = Brushes.Red } });
                grVwGrpTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CRAMOUNT", Expression = "[CRAMOUNT] > 0 ", Format = new Format { Foreground = Brushes.Blue } });

            }
            else
            {
                // The plain view gets only the amount rules, with no NBASE colouring.
                grVwTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "DRNETFIG", Expression = "[DRNETFIG] > 0 ", Format = new Format { Foreground = Brushes.Red } });
                grVwTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CRNETFIG", Expression = "[CRNETFIG] > 0 ", Format = new Format { Foreground = Brushes.Blue } });

                grVwTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "DRAMOUNT", Expression = "[DRAMOUNT] > 0 ", Format = new Format { Foreground = Brushes.Red } });
                grVwTrialBalanceView.FormatConditions.Add(new FormatCondition { FieldName = "CRAMOUNT", Expression = "[CRAMOUNT] > 0 ", Format = new Format { Foreground = Brushes.Blue } });
            }
        }
        #endregion

        /// <summary>
        /// Starts from the default trial-balance heading and replaces it when OptionType matches a
        /// listed value; any unlisted OptionType keeps the default.
        /// </summary>
        public String GetTitle()
        {
            var Title = "Trial Balance for the F.Y. " + CurrentCompany.FinancialYear;
            if (OptionType == "FinancialS200") Title = "Current Financial Status of all Client for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "SubBrokerW438") Title = "Sub-Broker Financial Status for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "AccountGro441") Title = "Current Financial Status of all Client for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "FinancialS202") Title = "Current + Forthcoming Dr/Cr of all Clients for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "CashBankDe946") Title = "Current + Forthcoming Dr/Cr of all Bank A/c for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "StockExcha169") Title = "Current Financial Status of Exchanges for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "FinancialS1203") Title = "Client Financial Balances Exchangewise";
            else if (OptionType == "MultiFirmC1136") Title = "Multi Firm Trial Balance for the F.Y.";
            else if (OptionType == "BranchWise395")
            {
                // Besides returning the title, this branch writes it into the first tab's header.
                // TabControl must then hold at least one item, and that item must be a DXTabItem
                // or the cast throws.
                Title = "Date Wise Financial Balances for the F.Y." + CurrentCompany.FinancialYear;
                ((DXTabItem)TabControl.Items[0]).Header = Title;
            }

            else if (OptionType == "FamilyWise374") Title = "Family Wise Financial Summary for the F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "PersonalAd2670") Title = "State Wise Trial Balance";
            return Title;
        }


        /// <summary>
        /// The control the host focuses first when this screen opens.
        /// </summary>
        public Control DefaultFocusableControl { get { return chkZone; } }

        /// <summary>
        /// Unhooks ComboBoxKeyEvent from both combo boxes so they stop calling into this control,
        /// then drops the lcIudsstring reference.
        /// </summary>
        public void DisposeDos()
        {
            cbcReport.KeyDown -= ComboBoxKeyEvent;
            cboOutPut.KeyDown -= ComboBoxKeyEvent;
            lcIudsstring = null;
        }
    }
}
