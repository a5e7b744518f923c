/*
 * Runs a cash/bank summary screen that defaults its date range to the company's financial year,
 * lists its shortcut keys and checks the user's bank-code and date choices before refresh. The
 * constructor runs InitializeComponent first because the steps after it (wiring refresh, filling
 * the shortcut grid, setting the dates) all use the form's controls. Closing the bank-code popup
 * writes the checked codes into the combo text, which the refresh check then reads.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Linq;

using AppControls;
using Model;

using FenraTo.QueryDataProxy;
using System.Globalization;
namespace FenraTo.QuanevoData
{
    public partial class CashBankSummary : BaseControl, IBaseControl
    {
        /// <summary>
        /// Parsed with the exact "dd/MM/yyyy" pattern, so a company date in any other form makes
        /// ParseExact throw FormatException when the control is created.
        /// </summary>
        DateTime ldStartsysdate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        DateTime ldEndsysdate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        QuanevoDataServiceClient objQuanevo = null;
        List<getClientlisttable> _CBCode = new List<getClientlisttable>();
        List<getClientlisttable> _BankList;        
        List<CashBankStatementSC> _BankStatm;
       
        CashBankSummary mBank = null;
        public CashBankSummary()
        {
            InitializeComponent();

            CrudNavigation();
            FillViewData();
            ShortCutBind();
            dtxtStart.EditValue = ldStartsysdate;
            dtxtEnd.EditValue = ldEndsysdate;
        }
        private void ccboCbcode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            List<getClientlisttable> ObjPL = new List<getClientlisttable>();
            string Plcode = string.Empty;
            // The popup's checked rows are read from _CBCode.
            ObjPL = _CBCode.Where(p => p.NSelect.Equals(true)).ToList();
            if (ObjPL != null && ObjPL.Count > 0)
            {
                // Each checked code is appended with a trailing comma. For example, codes A and B
                // give "A,B,", which is trimmed to "A,B".
                foreach (getClientlisttable item in ObjPL)
                {
                    Plcode = Plcode + item.OOWNCODE + ",";
                }
                if (Plcode.Length > 0)
                {
                    if (Plcode.EndsWith(","))
                    {
                        this.ccboCbcode.Text = Plcode.Substring(0, Plcode.Length - 1);
                    }
                }
            }
            else
            {
                // Clearing the text when nothing is checked makes the next refresh stop at the
                // empty bank-code check.
                this.ccboCbcode.Text = string.Empty;
            }

        }

        #region  CRUD operation
        void CrudNavigation()
        {
            // The refresh delegate returns true even when validation shows a message and stops.
            BtnBasic.RefreshFunc = () => { BtnBasic_RefreshClick(); return true; };
        }
        void FillViewData()
        {

        }
        void BtnBasic_RefreshClick()
        {
            // Checks run in order and stop at the first failure: no bank code, end before start,
            // start before the year start or a blank date, then end after the year end.
            if (string.IsNullOrEmpty(ccboCbcode.Text))
            {
                MessageHelper.Show("Bank Code cannot be left empty", "Bank Code Problem", dtxtEnd);
                return;
            }
            if (dtxtEnd.DateTime < dtxtStart.DateTime)
            {
                MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtxtEnd);
                return;
            }
            else if (dtxtStart.DateTime > dtxtEnd.DateTime || dtxtStart.DateTime < ldStartsysdate || string.IsNullOrEmpty(dtxtStart.Text)|| string.IsNullOrEmpty(dtxtEnd.Text))
            {
                MessageHelper.Show("Start date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStart);
                return;
            }
            else if (dtxtEnd.DateTime > ldEndsysdate)
            {
                MessageHelper.Show("End date does not fall within the dates specified in Setup Parameters", "Transaction Problem", dtxtStart);
                return;
            }

        }
        #endregion
        void ShortCutBind()
        {
            List<tbllds> lSource = new List<tbllds>();
            lSource.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lSource.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lSource.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            ShortcutKeyInfo.FillGrid(lSource, true);
        }
        public string GetTitle()
        {
            // For example, a FinancialYear of "2023-24" gives "Cash / Bank Summary For F.Y.
            // 2023-24".
            return "Cash / Bank Summary" + " For F.Y. " + CurrentCompany.FinancialYear;
        }

        public Control DefaultFocusableControl
        {
            get { return ccboCbcode; }
        }

        public void Dispose()
        {

        }



    }

}
