using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Data;
using System.Reflection;
using System.Xaml;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Threading;
using DevExpress.Xpf.Docking.Base;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.LayoutControl;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Grid;
using Microsoft.VisualBasic;

using AppControls;
using Model;

using TalteTra;
using System.Windows.Media;

using FenraTo.MainReportProxy;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for ClientBillZoom.xaml
    /// </summary>
    public partial class ClientBillZoom : BaseControl, IBaseControl
    {

        public string cClientBillZoom = string.Empty;
        bool _CtrlPressed = false;

        MainReportsServiceClient _loWebSrv = null;
        public ClientBillZoom()
        {
            InitializeComponent();
            this._CurrActionControl = btnBasic;
            crudnavg();
        }

        private void crudnavg()
        {
            btnBasic.ExportToExcelFunc = () => { btnExcel_Click(); return true; };
            btnBasic.PrintFunc = () => { btnPrint(); return true; };
        }

        private void btnPrint()
        {
            MessageHelper.Show("This Option is under Process");
        }

        public void GridColumnGenerator(string FormType)
        {
            SearchBox LObjSrchBx = new SearchBox();
            string lcHeader = string.Empty;
            string lcColWidth = string.Empty;
            string lcDatatype = string.Empty;
            string lcDataColName = string.Empty;
            string lcSummary = string.Empty;
            string lcReadOnly = string.Empty;

            if (FormType == "Cash")
            {
                lcHeader = "Cr.Amt|(-)Quantity|Rate|Date|TT|S.Code|Security|TT|Dr.Amt|(+)Quantity|Rate|Date|Exch|BookType Code|Settlement No.|Cr.TranNo|Dr.TranNo|BookType|Client Code|Incl.Cr|Incl.Dr|Multiply|Option Type|Strike Price|Expiry Date|Cr. Brok|Dr. Brok";
                lcColWidth = "85|85|85|75|30|85|210|30|85|85|85|75|85|85|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDatatype = "N2|N3|N4|D|C|N|C|C|N2|N3|N4|D|C|C|N|N|N|C|C|C|C|N|C|N2|D|N2|N2";
                lcDataColName = "NCRAMOUNT|NCRQUANTITY|NCRRATE|DCREDITDATE|CCRMARKER|CSCRIPCODE|CSCRIPNAME|CDRMARKER|NDRAMOUNT|NDRQUANTITY|NDRRATE|DDEBITDATE|CEXCHCODE|CBOOKTYPECODE|NSETTLEMENT|NCRTRANNO|NDRTRANNO|CBOOKTYPE|CCLIENTCODE|CNOTINCLCR|CNOTINCLDR|NMULTIPLY|COPTIONTYPE|NSTRIKEPRICE|DEXPIRYDATE|NCREDITBROK|NDEBITBROK";
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcReadOnly = "Y|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (FormType == "Derivate")
            {
                lcHeader = "Date|Cr.Amount|(-)Quantity|Cr.Rate|TT|S.Code|Security|*|OT|/Price|Expiry Date|Dr.Amount|(+)Quantity|Rate|Date|Exch|BookType Code|Settlement No.|Cr.TranNo|Dr.TranNo|BookType|Client Code|Incl.Cr|Incl.Dr|Cr. Brok|Dr. Brok|TT";
                lcColWidth = "75|85|85|85|30|110|210|40|40|85|75|85|75|85|75|85|100|100|100|100|100|100|100|100|100|100|30";
                lcDatatype = "D|N2|N3|N4|C|C|C|N|C|N4|D|N2|N3|N4|D|C|C|N|N|N|C|C|C|C|N|N|C";
                lcDataColName = "DCREDITDATE|NCRAMOUNT|NCRQUANTITY|NCRRATE|CCRMARKER|CSCRIPCODE|CSCRIPNAME|NMULTIPLY|COPTIONTYPE|NSTRIKEPRICE|DEXPIRYDATE|NDRAMOUNT|NDRQUANTITY|NDRRATE|DDEBITDATE|CEXCHCODE|CBOOKTYPECODE|NSETTLEMENT|NCRTRANNO|NDRTRANNO|CBOOKTYPE|CCLIENTCODE|CNOTINCLCR|CNOTINCLDR|NCREDITBROK|NDEBITBROK|CDRMARKER";
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                lcReadOnly = "N|Y|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            LObjSrchBx.Generate(lcHeader, lcDataColName, lcSummary, lcColWidth, lcDatatype, lcReadOnly, grClBillZoom);

            grClBillZoom.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
            grClBillZoom.Columns["CSCRIPNAME"].DisplayTemplate = this.Resources["NetDelYellow"] as System.Windows.Controls.ControlTemplate;

            fnClientBill();
        }

        private void grClientBillZoomView_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            ZoomOption();

        }

        private void grClientBillZoomView_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
             
        }

        private void grClientBillZoomView_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {

            if (e.Key == Key.Return & _CtrlPressed)
            {
                ZoomOption();
                _CtrlPressed = false;
            }
        }

        private void btnExcel_Click()
        {
            try
            {
                this.IsLoading = true;
                this.Cursor = Cursors.Wait;

                DevExpress.Xpf.Grid.GridControl grdLDGrid = grClBillZoom;
                string lcHeader = "Client Bill Details for the Financial Year: " + CurrentCompany.FinancialYear + "|" + "Start Date :" + dtpStartDate.Text + " -:-  End Date :" + dtpToDate.Text + "|" + "Account Name :" + ctxtAccountName.Content + " -:- " + "Account Code :" + ctxtAccountCode.Content + "|" + "Exchange :" + txtExch.Text + " -:- " + "BookType :" + txtBkTyp.Text + " -:-  " + "Settlement No. : " + txtSettlement.Text + "| Client Bill -:-" + ctxtBillNumber.Content + "|";
                string lcCriteria = "CSCRIPCODE|CSCRIPNAME";
                string lcColours = "Yellow|Cyan";

                if (grdLDGrid.ItemsSource != null)
                {
                    string _res = ExportToExcel.ExportDataGrid(grdLDGrid, "Client Bill Statement.xml", "ClBillState", lcHeader, CurrentCompany.Telnofen, lcCriteria, lcColours, AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(_res))
                    {
                        MessageHelper.Show(_res, "Excel");
                    }

                    this.Cursor = Cursors.Arrow;
                    this.IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                    this.IsLoading = false;
                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public void fnClientBill()
        {
            try
            {
                if (cClientBillZoom != string.Empty || cClientBillZoom != "")
                {
                    string[] SplitCombovalue = cClientBillZoom.Split('|');

                    //INPUT VALUES

                    int prAlowLimit = 0;
                    string strPath = SplitCombovalue[0];
                    int prExch = 0;
                    string prSettNum = SplitCombovalue[1];
                    int prCrTran = Convert.ToInt32(SplitCombovalue[2]);
                    int prDrTran = Convert.ToInt32(SplitCombovalue[2]);
                    int prAppllProc = 0;
                    int prTranNum = Convert.ToInt32(SplitCombovalue[7]);
                    int prCommOnly = 0;

                    string pr_Connection = "Oracle";
                    string pr_SP = "BillSum";
                    int vocnt = 1;
                    bool collection = false;
                    bool vodone = true;


                    /*IT WILL USED FOR INVOKE WEB SERVICE METHOD*/
                    string prTrNum = SplitCombovalue[4];
                    string prClntCd = SplitCombovalue[6];
                    string prWherClause = string.Format("and oowncode='{0}'", SplitCombovalue[4].Replace("'", "''"));
                    string prTrMode = SplitCombovalue[8];

                    IsLoading = true;
                    _loWebSrv = ServiceFactory.CreateMainReportsClient();
                    _loWebSrv.getoleBilldisplayCompleted += new EventHandler<MainReportProxy.getoleBilldisplayCompletedEventArgs>(_loWebSrv_getoleBilldisplayCompleted);

                    _loWebSrv.getoleBilldisplayAsync(
                        prAlowLimit
                        , strPath
                        , prExch
                        , prSettNum
                        , prCrTran
                        , prDrTran
                        , prAppllProc
                        , prTranNum
                        , prCommOnly
                        , pr_Connection
                        , pr_SP
                        , prWherClause
                        , vocnt
                        , collection
                        , vodone
                        , prTrNum
                        , prClntCd
                        , prTrMode);

                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ZoomOption()
        {
            if (grClBillZoom.SelectedItem == null) return;
            Model.getClientBillZoom _LDClientStmtRow = (Model.getClientBillZoom)grClBillZoom.SelectedItem;
            int GCrTrTran = 0;
            int GDrTrTran = 0;
            if (_LDClientStmtRow.NCRTRANNO != 0 | _LDClientStmtRow.NCRTRANNO > 0)
            {
                GCrTrTran = Convert.ToInt32(_LDClientStmtRow.NCRTRANNO);
            }
            if (_LDClientStmtRow.NDRTRANNO != 0 | _LDClientStmtRow.NDRTRANNO > 0)
            {
                GDrTrTran = Convert.ToInt32(_LDClientStmtRow.NDRTRANNO);
            }
            if (GCrTrTran != 0 | GDrTrTran != 0)
            {
                FenraTo.MainReport.TransactionDetail objTransactionDetail = new FenraTo.MainReport.TransactionDetail();
                objTransactionDetail.txtExch.Content = _LDClientStmtRow.CEXCHCODE;
                objTransactionDetail.txtSettlement.Content = _LDClientStmtRow.NSETTLEMENT.ToString();
                objTransactionDetail.txtBkTyp.Content = txtBkTyp.Text;
                objTransactionDetail.dtpStartDate.Content = dtpStartDate.Text;
                objTransactionDetail.dtpToDate.Content = dtpToDate.Text;

                objTransactionDetail.cTransactionZoom = _LDClientStmtRow.CCLIENTCODE + "|" + _LDClientStmtRow.CSCRIPCODE + "|" + _LDClientStmtRow.CEXCHCODE + "|" + _LDClientStmtRow.NSETTLEMENT + "|" + _LDClientStmtRow.CBOOKTYPECODE + "|" + GCrTrTran + "|" + GDrTrTran;
                objTransactionDetail.fnTransactionDetails();
                this.AddTabItem(objTransactionDetail, "Transaction Details");
            }
            else
            {
                MessageHelper.Show("Details does not Exist", "Client Bill");
            }
        }

        void _loWebSrv_getoleBilldisplayCompleted(object sender, MainReportProxy.getoleBilldisplayCompletedEventArgs e)
        {
            _loWebSrv.getoleBilldisplayCompleted -= new EventHandler<MainReportProxy.getoleBilldisplayCompletedEventArgs>(_loWebSrv_getoleBilldisplayCompleted);
            try
            {
                List<Model.getClientBillZoom> outparm = new List<Model.getClientBillZoom>();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error)
                    && DeCompressor.Execute<List<Model.getClientBillZoom>>(e.Result, out outparm))
                {
                    if (outparm != null)
                    {
                        txtNet.Content = e.BillZoomTotalNet;

                        grClBillZoom.ItemsSource = outparm;
                        grClBillZoom.Focus();
                        txtBkTyp.Text = e.BookTypeName;
                        dtpStartDate.Text = e.SettlementDate.ToString("dd/MM/yyyy");
                        dtpToDate.Text = e.SettlementDate.ToString("dd/MM/yyyy");
                    }
                }

            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        public string GetTitle()
        {
            return "Client Bill Zoom Details";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        public void Dispose()
        {
            if (_loWebSrv != null)
            {
                _loWebSrv.Abort();
                _loWebSrv.getoleBilldisplayCompleted -= new EventHandler<getoleBilldisplayCompletedEventArgs>(_loWebSrv_getoleBilldisplayCompleted);
                _loWebSrv = null;
            }
            grClientBillZoomView.RowDoubleClick -= new RowDoubleClickEventHandler(grClientBillZoomView_RowDoubleClick);
            grClientBillZoomView.KeyDown -= new KeyEventHandler(grClientBillZoomView_KeyDown);
            grClientBillZoomView.KeyUp -= new KeyEventHandler(grClientBillZoomView_KeyUp);
            cClientBillZoom = null;


            this.btnBasic = null;

            if (grClBillZoom != null)
            {
                this.grClBillZoom.DataContext = null;
                this.grClBillZoom.TotalSummary.Clear();
                this.grClBillZoom.GroupSummary.Clear();
                this.grClBillZoom.ItemsSource = null;
                this.grClBillZoom.Columns.Clear();
            }
            grClientBillZoomView = null;
            grClBillZoom = null;

            txtExch.Text = txtBkTyp.Text = txtSettlement.Text = dtpStartDate.Text = dtpToDate.Text = null;
            txtExch = txtBkTyp = this.txtSettlement = dtpStartDate = dtpToDate = null;

            ctxtAccountCode.Content = ctxtAccountName.Content = ctxtBillNumber.Content = txtNet.Content = null;
            ctxtAccountCode = ctxtAccountName = ctxtBillNumber = txtNet = null;

            lyIBillNo.Label = lyItemAccountName.Label = lyItemAccountCode.Label = lyiTemSettle.Label = lyiTemBkTyp.Label = lyiTemExch.Label = null;
            lyIBillNo.Content = lyItemAccountName.Content = lyItemAccountCode.Content = lyiTemSettle.Content = lyiTemBkTyp.Content = lyiTemExch.Content = null;
            lyIBillNo = lyItemAccountName = lyItemAccountCode = lyiTemSettle = lyiTemBkTyp = lyiTemExch = null;

            this.AccountDetails.Header = null;
            this.AccountDetails.Children.Clear();
            AccountDetails = null;

            this.lytGrpSelection.Header = null;
            this.lytGrpSelection.Children.Clear();
            lytGrpSelection = null;

            this.lyOutGrpDateCriteria.Header = null;
            this.lyOutGrpDateCriteria.Children.Clear();
            lyOutGrpDateCriteria = null;

            lyoutCtrl.DataContext = null;
            this.lyoutCtrl.Children.Clear();
            lyoutCtrl = null;

            this.Content = null;

            this.Resources["NetDelYellow"] = null;
            this.Resources["OpnTypColumnTemplate1"] = null;
            this.Resources["DebitColumnTemplate"] = null;
            this.Resources["CrColumnTemplate"] = null;
            this.Resources["DrColumnTemplate"] = null;
            this.Resources["GlbalvalToClrConverterBkg"] = null;

            this.Resources["FinancialZoomNetConverter"] = null;
            this.Resources["FinancialZoomDebitConverter"] = null;

        }
    }

    public class GlbalvalToClrConverter : MarkupExtension, System.Windows.Data.IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            SolidColorBrush GreenColor = new SolidColorBrush(Color.FromArgb(255, 0, 255, 0));
            SolidColorBrush YellowColor = new SolidColorBrush(Colors.Yellow);
            SolidColorBrush BlackColor = new SolidColorBrush(Colors.Black);
            SolidColorBrush TransparentBrush = new SolidColorBrush(Colors.Transparent);


            if (parameter != null && parameter.ToString() == "BackGr")
            {
                if (System.Convert.ToString(value).Trim() == "PO")
                    return GreenColor;
                else if (System.Convert.ToString(value).Trim() == "CO")
                    return YellowColor;
                else if (System.Convert.ToString(value).Trim() == "* NET - DELIVERY *")
                    return YellowColor;
                else
                    return TransparentBrush;
            }
            else if (parameter != null && parameter.ToString() == "ForeWhite")
            {
                return BlackColor;
            }
            else
                return value;
        }
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }


    public class FinancialZoomDebitConverter : MarkupExtension, System.Windows.Data.IValueConverter
    {
        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {

            double _loCrAmt;
            double _loDrAmt;

            _loCrAmt = Conversion.Val(value.ToString().Split('~').GetValue(0));
            _loDrAmt = Conversion.Val(value.ToString().Split('~').GetValue(1));

            if (_loCrAmt == 0 && _loDrAmt == 0)
            {
                return new SolidColorBrush(Colors.White);
            }
            else
            {
                if ((_loCrAmt != 0))
                {
                    return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue);
                }
                else
                {
                    return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red);
                }
            }

        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }

    public class FinancialZoomNetConverter : MarkupExtension, System.Windows.Data.IValueConverter
    {

        SolidColorBrush myColor = new SolidColorBrush(Colors.Blue);

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            return this;
        }

        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {

            if (parameter.ToString() == "DrAmt")
            {
                myColor = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue);
            }
            else
            {
                myColor = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Red);
            }

            if (value != null)
            {
                if (parameter.ToString() != "NetAmt")
                {
                    if (((double)(value) != 0))
                    {
                        return myColor;
                    }

                    return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
                }


                if (parameter.ToString() == "NetAmt")
                {
                    if ((((double)(value) != 0) & value.ToString().Substring(0, 1) == "-"))
                    {
                        return myColor;
                    }
                    else if ((((double)(value) != 0) & value.ToString().Substring(0, 1) != "-"))
                    {
                        myColor = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue);
                        return myColor;
                    }

                    return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
                }
            }

            return new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Black);
        }

        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
