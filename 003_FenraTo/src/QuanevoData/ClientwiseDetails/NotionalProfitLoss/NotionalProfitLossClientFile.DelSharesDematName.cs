/*
 * Handles the finish of the asynchronous delivered-shares/demat request and turns its result into
 * a report. It first closes the busy state, detaches itself and re-enables Refresh. A result is
 * used as a file name: the matching zipped XML is downloaded, unzipped and renamed in the download
 * folder. One of two report types is then filled with parameters and passed, with _DelSharesDemat,
 * to ReportModel. A result starting with "01~" shows a no-data message instead.
 */
using System;
using FenraTo;
using AppControls;
using FenraTo.ReportDataProxy;
using Model;
using System.Windows;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.RichEdit;
using System.IO;
using System.IO.Compression;
using Serialization;
using System.Xml;
using System.ServiceModel;
using FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat;




namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// Interaction logic for NotionalProfitLossClientFile.xaml
    /// </summary>
    public partial class NotionalProfitLossClientFile : BaseControl
    {
        private void objReport_GetDelSharesDematNameCompleted(object sender, FenraTo.ReportDataProxy.GetDelSharesDematNameCompletedEventArgs e)
        {
            base.Close();
            ShowLoading(false);
            // Detaching here means this handler runs once for each time it is attached, instead of
            // piling up on repeated requests.
            objReport.GetDelSharesDematNameCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDelSharesDematNameCompletedEventArgs>(objReport_GetDelSharesDematNameCompleted);
            navCrud.EnableButton(ButtonType.Refresh, true);
            // Everything below runs only when ErrorHandle returns true for e.Error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Any other result is the base name of the server-side data file.
                if (e.Result.Substring(0, 3) != "01~")
                {
                    //download the Xml file
                    string strFileName = e.Result;
                    if (!string.IsNullOrWhiteSpace(strFileName))
                    {
                        clsZipFile zip = objReport.DownloadFile(strFileName + ".xml");

                        if (zip != null)
                        {
                            DeCompressor.UnZipFile(zip, ".xml");
                            // The unzipped file carries the zip name with ".xml" swapped for
                            // ".zip"; for example, ZipName "R1.xml" gives "R1.zip", which is moved
                            // to "R1.xml" under the download path.
                            File.Move(bllBase.getDownloadPath() + zip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + strFileName + ".xml");
                        }
                    }

                    dynamic objDelSharesDemat = null;
                    byte[] bytesCri;
                    // Only a date-wise "Details" request uses the details report, which gets no
                    // company, date or criteria parameters here.
                    if (_objDelSharesDematCriteria.FormType == FormTypeName.DateWise && _objDelSharesDematCriteria.tcReporttype.Equals("Details"))
                    {
                        objDelSharesDemat = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.DelSharesDemat.RptDelShareDetails();
                    }
                    else
                    {
                        objDelSharesDemat = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.DelSharesDemat.RptDelSharesDemat();
                        objDelSharesDemat.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                        objDelSharesDemat.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                        objDelSharesDemat.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                        objDelSharesDemat.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                        objDelSharesDemat.Parameters["TxnDate"].Value = _objDelSharesDematCriteria.TransactionDate.ToString("dd/MM/yyyy");
                        bytesCri = Server.Serialize(_objDelSharesDematCriteria);
                        // The serialized criteria are Base64-encoded so they fit in a string
                        // parameter.
                        objDelSharesDemat.Parameters["CustomeParameter"].Value = Convert.ToBase64String(bytesCri);
                        objDelSharesDemat.Parameters["OperatorCriteria"].Value = _objDelSharesDematCriteria.OperatorCriteria;


                    }

                    objDelSharesDemat.Parameters["FileName"].Value = strFileName;
                    // Only client-wise and exchange-wise forms set a header; other form types
                    // leave ReportHeader unset here.
                    if (_objDelSharesDematCriteria.FormType == FormTypeName.ClientWise)
                    {
                        objDelSharesDemat.Parameters["ReportHeader"].Value = "CLIENT DELIVERY + SHARES COMPARISION POSITION";
                    }
                    else if (_objDelSharesDematCriteria.FormType == FormTypeName.ExchangeWise)
                    {
                        objDelSharesDemat.Parameters["ReportHeader"].Value = "EXCHANGE DELIVERY + SHARES COMPARISION POSITION";
                    }

                    // The created ReportModel is not stored; the report and _DelSharesDemat are
                    // only passed to its constructor.
                    new ReportModel(objDelSharesDemat, _DelSharesDemat);


                }
                else
                {
                    MessageHelper.Show("Data does not Exist for Criteria Specified", "No Data");

                }
            }
        }
    }
}
