using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using Model;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Print window of the client bill, opened by ClientBill.PrintClick; ClientBill hands it the
    /// client list (_listClientsAdd) before showing it. OK makes one PDF job per client (only the
    /// ticked ones when "Selected Clients" is on) and passes the jobs to the screen's
    /// GetReportStatus_Raised, which shows their export status and asks the report service for
    /// the bills.
    /// </summary>
    public partial class ClientBillFile : BaseDXWindow
    {
        public List<getClientlisttable> _listClientsAdd = null;
        public string preFinancialYear = string.Empty;

        // Reached late-bound: the screen's parts come into the build after this window.
        private dynamic _ClientBill = null;

        public ClientBillFile(BaseControl objClientBill)
        {
            InitializeComponent();
            _CurrActionControl = navCrudOK;
            _ClientBill = objClientBill;
            navCrudOK.OkFunc = () => { OkClick(); return true; };
        }

        private void OkClick()
        {
            bool llSelected = chkSelectedClient.IsChecked == true;
            List<EmailLogGrid> mlist = (_listClientsAdd ?? new List<getClientlisttable>())
                .Where(x => !llSelected || x.NSelect)
                .Select(x => new EmailLogGrid { CCLIENTCODE = x.OOWNCODE, CCLIENTNAME = x.FIBSACCT, CBRANCHCODE = x.BRCODE })
                .ToList();
            if (mlist.Count == 0)
            {
                MessageHelper.Show("No Client selected.", "", navCrudOK);
                return;
            }
            string lcFilter = _ClientBill.objClientBillFilterCriteria.tcClientfilter;
            this.Close();
            _ClientBill.GetReportStatus_Raised(mlist, EventArgs.Empty, string.Empty, string.Empty, lcFilter);
        }

        public new void Dispose()
        {
            navCrudOK.OkFunc = null;
            _listClientsAdd = null;
            _ClientBill = null;
            base.Dispose();
        }
    }
}
