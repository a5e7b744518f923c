/*
 * Handles the OK click of the dealer master report options panel. It checks that the chosen
 * selection mode has its bounds filled, then builds a SQL filter fragment with an ORDER BY clause
 * from the panel's text boxes. It closes the options window and starts the report request on the
 * report service. The result is handled later in mDos_GetDosDealerMasterCompleted, which reads the
 * same panel and _PrintOptionsSC again.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using Model;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;

namespace FenraTo.Master.GeneralMaster
{
    public partial class DealerMaster : BaseControl, IBaseControl
    {
        #region Constructor Code
        
        
        /// <summary>
        /// Rebuilt by UdsSearch_SearchDone from every row in the search window's selection
        /// dictionary; only rows with NSelect true are copied into the selection text box.
        /// </summary>
        IList<DealerMasterSC> loSelectedList = new List<DealerMasterSC>();
        private void usrReportDealerMaster_OkClickEvent(object sender, EventArgs e)
        {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;

            // This first check applies when neither chkEntAcc nor chkAlphaSel is ticked. Both code
            // bounds are then required, so From "A" with an empty To stops here.
            if ((usrReportDealerMaster.chkEntAcc.IsChecked == false) && (usrReportDealerMaster.chkAlphaSel.IsChecked == false) && (usrReportDealerMaster.ctxtAlphaSelFrom.Text.Trim() == string.Empty || usrReportDealerMaster.ctxtAlphaSelTo.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From & To Code Cannot be Left Empty", "From / To Code Error");
            }
            else if ((usrReportDealerMaster.chkEntAcc.IsChecked == false) && (usrReportDealerMaster.chkAlphaSel.IsChecked == true) && (usrReportDealerMaster.rdRange.IsChecked == true) && (usrReportDealerMaster.ctxtClientFrom.Text.Trim() == string.Empty || usrReportDealerMaster.ctxtClientTo.Text.Trim() == string.Empty))
            {
                // Reached only when chkAlphaSel is ticked and the range option is chosen; both
                // account-name bounds must then be filled.
                MessageHelper.Show("From/To Account Name cannot be Empty.");
            }
            else if ((usrReportDealerMaster.chkEntAcc.IsChecked == false) && (usrReportDealerMaster.chkAlphaSel.IsChecked == true) && (usrReportDealerMaster.rdUds.IsChecked == true) && usrReportDealerMaster.ctxtUdsSel.Text.Trim() == string.Empty)
            {
                // With the UDS option, the selection box must hold at least one code before a
                // request is sent.
                MessageHelper.Show("Account UDS Selection cannot be Empty.");
            }
            else
            {
                // The panel object stays referenced by usrReportDealerMaster after the window
                // closes, so the completion handler can still read its boxes.
                dxWindow.Content = null;
                dxWindow.Close();
                IsLoading = true;

                // Maps OutputIndex 0 to "Printer", 1 to "File", 2 to "Window Preview" and 3 to
                // "Dos Preview"; any other index gives an empty string. The completion handler
                // compares e.UserState against these same strings.
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

                if (_PrintOptionsSC.PrintOption != null)
                {
                    if (_PrintOptionsSC.IsReportOrderAlpha == true)
                    {
                        // An alphabetical report is ordered by FIBSACCT; otherwise it is ordered
                        // by OOWNCODE.
                        lcOrderBy = " Order by FIBSACCT ";
                    }
                    else
                    {
                        lcOrderBy = " Order by OOWNCODE ";
                    }
                    // The three filters below each overwrite lcMainString. When several are
                    // filled, the later one wins: the UDS list over the account-name range, and
                    // the account-name range over the code range. Each filter carries lcOrderBy at
                    // its end.
                    if (usrReportDealerMaster.ctxtAlphaSelFrom.Text.Trim() != string.Empty && usrReportDealerMaster.ctxtAlphaSelTo.Text.Trim() != string.Empty)
                    {
                        // Single quotes are doubled before concatenation. From "A" and To "M" give
                        // "and OOWNCODE >= 'A' and OOWNCODE <= 'M' Order by OOWNCODE ".
                        lcMainString = "and OOWNCODE >= '" + usrReportDealerMaster.ctxtAlphaSelFrom.Text.Replace("'", "''") + "' and OOWNCODE <= '" + usrReportDealerMaster.ctxtAlphaSelTo.Text.Replace("'", "''") + "'" + lcOrderBy;
                    }
                    if (usrReportDealerMaster.ctxtClientFrom.Text.Trim() != string.Empty && usrReportDealerMaster.ctxtClientTo.Text.Trim() != string.Empty)
                    {
                        lcMainString = "and FIBSACCT >= '" + usrReportDealerMaster.ctxtClientFrom.Text.Trim().Replace("'", "''") + "' and FIBSACCT <= '" + usrReportDealerMaster.ctxtClientTo.Text.Trim().Replace("'", "''") + "'" + lcOrderBy;
                    }
                    if (usrReportDealerMaster.ctxtUdsSel.Text.Trim() != string.Empty)
                    {
                        // Quotes are doubled first, and then each comma becomes a
                        // quote-comma-quote. For example, "D1,D2" turns into "('D1','D2')" on the
                        // next line.
                        lcUDS_String = usrReportDealerMaster.ctxtUdsSel.Text.Replace("'", "''").Replace(",", "','");
                        lcUDS_String = "('" + lcUDS_String + "')";
                        lcMainString = "and OOWNCODE IN " + lcUDS_String + " " + lcOrderBy;
                    }
                    // A new report client is created for every run. Its completed handler is
                    // attached before the call and detaches itself when it runs.
                    mDos = ServiceFactory.CreateMyReportsClient();
                    // Copy counts apply only to Printer and File output; both preview modes always
                    // request a single copy.
                    int copies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
                    mDos.GetDosDealerMasterCompleted += new EventHandler<GetDosDealerMasterCompletedEventArgs>(mDos_GetDosDealerMasterCompleted);
                    mDos.GetDosDealerMasterAsync(lcMainString, _PrintOptionsSC.cFileName, copies, _PrintOptionsSC.OutputIndex, CurrentCompany.Telnofen, _PrintOptionsSC.PrintOption);
                }
                else MessageHelper.Show("Output Type not Selected");
            }
        }
        #endregion Constructor Code
    }
}
