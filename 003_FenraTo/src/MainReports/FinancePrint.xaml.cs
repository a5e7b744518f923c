using System;
using System.Collections.Generic;
using AppControls;
using Model;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Print window of the financial statement, opened by FinanceScreen.PrintClick with the screen,
    /// the zoom flag, the printing-charge report code, the account code, the financial year, that
    /// year's setup row and the WhatsApp flag; the screen has already set the account, year and
    /// period into its grid filter, so only the output and the single-line choice are taken here
    /// and handed back to the screen's PrintStatement, which asks the report service for the
    /// statement files and shows them.
    /// </summary>
    public partial class FinancePrint : BaseDXWindow
    {
        // The output names FinanceScreen.ShowReport tells apart.
        private static readonly List<string> _listOutputs = new List<string> { "WINDOW PREVIEW", "PDF", "Email", "EXPORTTOEXCEL" };

        // Reached late-bound: the screen's parts come into the build after this window.
        private dynamic _FinanceScreen = null;
        private bool _WhatsAppCall = false;

        public FinancePrint(BaseControl objFinanceScreen, bool tlPrintByZoomWindow, string tcReportCode, string tcAccCode, string tcFinYear, List<GetSetupParameters> listFinYears, bool tlWhatsAppCall)
        {
            InitializeComponent();
            _CurrActionControl = navCrudOK;
            _FinanceScreen = objFinanceScreen;
            _WhatsAppCall = tlWhatsAppCall;

            cboSendOutputto.ItemsSource = _listOutputs;
            // A WhatsApp call sends the statement as a PDF.
            cboSendOutputto.SelectedIndex = _WhatsAppCall ? 1 : 0;
            navCrudOK.OkFunc = () => { OkClick(); return true; };
        }

        private void OkClick()
        {
            string lcOptType = Convert.ToString(cboSendOutputto.EditValue);
            if (string.IsNullOrWhiteSpace(lcOptType))
            {
                MessageHelper.Show("Select the output", "", navCrudOK);
                return;
            }
            _FinanceScreen.PrintStatement(lcOptType, chkSingleLine.IsChecked == true, _WhatsAppCall);
            this.Close();
        }

        public new void Dispose()
        {
            navCrudOK.OkFunc = null;
            cboSendOutputto.ItemsSource = null;
            _FinanceScreen = null;
            base.Dispose();
        }
    }
}
