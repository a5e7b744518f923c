/*
 * Exports the payment import grid to a bank CSV through TalteTra.ExportToExcel. Reflection finds
 * the element type of the grid's ItemsSource, and only that type's name picks the path. Payment
 * rows are filtered, rewritten in place to fit a freshly generated thirteen-column grid, and then
 * that grid is exported. Other row types export the on-screen grid as it stands.
 */
using TalteTra;
using AppControls;
using System.Linq;
using Model;
using System.Windows;
using System.Collections.Generic;
using DevExpress.Mvvm.POCO;
using DevExpress.Xpf.Editors;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using System.Data.OleDb;
using System.Data;

namespace FenraTo.Import
{
    public partial class PaymentImport : BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    {


        public void ExportClick()
        {
            // A new GridControl is built on each call and stored in ExportGrid. SearchBox.Generate
            // later gives it its columns.
            ExportGrid = new DevExpress.Xpf.Grid.GridControl();
            dynamic ExportData = null;
            string fileName = "BankFile.csv";
            string title = "BankFile";
            string watermark = string.Empty;

            // With no source set, the method does nothing.
            if (grdPaymentImport.ItemsSource !=null)
            {
                // Searches the source's interfaces for IEnumerable<T> and takes T. For example, a
                // List<SCPaymentImport> yields SCPaymentImport.
                var interfaces = grdPaymentImport.ItemsSource.GetType().GetInterfaces();        
                var itemType =  interfaces.Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IEnumerable<>))
              .Select(i => i.GetGenericArguments()[0]).FirstOrDefault();

                if (itemType.Name == "SCPaymentImport")
                {
                    ExportData = (List<SCPaymentImport>)grdPaymentImport.ItemsSource;
                    // The cast assumes the source is exactly a List<SCPaymentImport>. Rows whose
                    // mode is PGP or Cheque are left out of the export.
                    ExportData = (ExportData as List<SCPaymentImport>).Where(x => x.ModeofTransfer != "PGP" && x.ModeofTransfer != "Cheque").ToList();
                }

                if (itemType.Name == "ScReciptImport")
                    ExportData = (List<ScReciptImport>)grdPaymentImport.ItemsSource;

                if (itemType.Name == "ScJvImport")
                    ExportData = (List<ScJvImport>)grdPaymentImport.ItemsSource;

                if (itemType.Name == "SCPaymentImport")
                {
                    SearchBox searchBox = new SearchBox();

                    string Colname = string.Empty;
                    string Colfld = string.Empty;
                    string Lenfld = string.Empty;
                    string Alignfld = string.Empty;
                    string Typefld = string.Empty;
                    string Completedfld = string.Empty;

                    // The six pipe-separated strings are parallel: the nth entry of each describes
                    // the same column, so all must keep thirteen entries in matching order. For
                    // example, the ninth entries give header Payments, field ChqBounceDesc and
                    // width 100.
                    Colname = "Date|Voucher #|Cheque|Mode|A/c Code|Account Name|Description/Narration|Receipts|Payments|Voucher Dr.|Voucher Cr.|Running Amount|UTR No";
                    Colfld = "icexchange|icvoucherno|ModeofTransfer|iccFiller4|icclientcode|iccFiller3|iccFiller1|BankDesc|ChqBounceDesc|BankAcNo|BankName|TokenNo|cUtrnumber";
                    Lenfld = "100|100|100|100|120|180|250|100|100|150|150|150|80";
                    Alignfld = "C|C|C|C|C|C|C|C|C|C|C|C|C";
                    Typefld = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    Completedfld = "N|N|N|N|N|N|N|N|N|N|N|N|N";


                    searchBox.Generate(Colname, Colfld, Typefld, Lenfld, Alignfld, Completedfld, ExportGrid);

                    // Reused fields on each row carry the export values: the formatted date, the
                    // fixed "0.00" columns, the joined narration, the account name and the amount.
                    foreach (var item in ExportData)
                    {
                        if (item.ModeofTransfer == "Transfer" )
                        {
                            item.ModeofTransfer = ("NET TRF");
                        }

                        item.icexchange = (((item).idvoucherdate).ToString("dd/MM/yyyy"));
                        item.BankDesc = "0.00";
                        item.BankAcNo = "0.00";
                        item.BankName = "0.00";
                        item.TokenNo = "0.00";
                        item.iccFiller4 = "Cheque";
                        // The four narration parts are joined with single spaces, so empty parts
                        // still leave their spaces.
                        item.iccFiller1 = item.icnarration1 + " " + item.icnarration2 + " " + item.icnarration3 + " " + item.icnarration4;
                        if (_PayDetFundTransBankSel != null && _PayDetFundTransBankSel.Count > 0)
                        {
                            // Rows whose client code has no match in the list get a null account name.
                            item.iccFiller3 = _PayDetFundTransBankSel.Where(y => y.CCLIENTCODE == item.ICCLIENTCODE).Select(y => y.CCLIENTNAME).FirstOrDefault();
                        }
                        // The n2 format gives two decimals with culture group separators. For
                        // example, 1234.5 becomes "1,234.50" under an English culture.
                        item.ChqBounceDesc = string.Format("{0:n2}", item.inamount);
                    }

                    ExportGrid.ItemsSource = ExportData;

                    // The generated grid is exported instead of the on-screen one, so the
                    // on-screen column layout does not shape this CSV.
                    string Result = TalteTra.ExportToExcel.ExportDataGrid(ExportGrid, fileName, title, watermark, string.Empty, string.Empty, string.Empty, AppResources.XLVersion);

                }
                else
                    TalteTra.ExportToExcel.ExportDataGrid(grdPaymentImport, fileName, title, watermark, string.Empty, string.Empty, string.Empty, AppResources.XLVersion);
            }
        }
    }
}
