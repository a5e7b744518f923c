/*
 * Drives a demat stock transfer screen whose behaviour is chosen by the option string lcOption,
 * where "brDematStock2890" takes separate paths throughout. A service completion fills the main
 * and branch grids and sets up an editable permissible quantity column. A pipe-delimited file can
 * be imported, which either adjusts PERMITQTY on matching main-grid rows or builds
 * GrossNotionalDel rows for the import grid. Save and Excel export pack grid lists into compressed
 * ListContainer entries and upload them as a GUID-named file, tagging OptionName first. ExcelCompl
 * then lets the user save the produced zip through DownloadEngine. The methods share IsLoading,
 * LoadingText, OptionName, objUploader and _AddonProxy.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.IO;
using System.ServiceModel.Channels;
using System.Runtime.Serialization.Formatters.Binary;
using FenraTo.AddonProxy;
using FenraTo.Common;
using FenraTo.DayToDayProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Grid;
using System.Reflection;
using Microsoft.Win32;
using AppControls;
using System.Windows.Threading;
using System.Net.NetworkInformation;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using System.ServiceModel;
using DevExpress.Xpf.Editors.Validation;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Grid.Native;
using System.Windows.Media.Animation;
using System.Dynamic;
using DevExpress.Xpf.Printing;
using DevExpress.Printing;
using DevExpress.Xpf.Grid.Printing;
using MessageBoxButton = AppControls.MsgBoxBtnType;
using DevExpress.XtraRichEdit.Layout;
using System.Drawing.Printing;
using System.Diagnostics;

namespace FenraTo.DayToDay.ShareIODemat
{
    public partial class BenToClient : AppControls.BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Result handler for the beneficiarytoclient call. It detaches itself first, so a later
        /// request that attaches it again gets a single callback. The unpacked container list holds
        /// main-grid BenToClientSC rows at index 0 and branch-grid rows at index 1.
        /// </summary>
        private void loWebSrv_beneficiarytoclientCompleted(object sender, beneficiarytoclientCompletedEventArgs e)
        {
            loWebSrv.beneficiarytoclientCompleted -= new EventHandler<beneficiarytoclientCompletedEventArgs>(loWebSrv_beneficiarytoclientCompleted);
            IsLoading = false;

            myFlipper.StopTimer();
            grpSelection.IsCollapsed = true;
            


            List<Model.ListContainer> lContainer = null;
            // On a service error or an unpack failure the method returns here. Loading is already
            // off and the selection panel is collapsed, but the grids keep their earlier data.
            if (!DeCompressor.ErrorHandle(e.Error, "", null, "")) return;
            if (!DeCompressor.Execute(e.Result, out lContainer, true, "", "")) return;
            // Save and Create are enabled on crud1 here, but the ButtonEnable call at the end
            // turns Create off again for this option.
            if (lcOption == "brDematStock2890")
            {
                crud1.SetEnable(ButtonType.Save, true);
                crud1.SetEnable(ButtonType.Create, true);
            }
            var List = DeCompressor.Execute<List<BenToClientSC>>(lContainer[0].ListItem, "");
            // For every option except 2890, rows with a blank giving depository start with a
            // permissible quantity of zero.
            if (lcOption != "brDematStock2890")
            {
                foreach (var item in List.Where(x => string.IsNullOrWhiteSpace(x.CGIVDEPOSITORY)))
                {
                    item.PERMITQTY = 0.000;
                }
            }
            if (lbCMAccount)
            {
                grBenToClient.Columns["VALLAN"].Visible = grBenToClient.Columns["DTRANSACTIONDATE"].Visible = grBenToClient.Columns["CBOOKTYPECODE"].Visible = true;
            }
            else
                grBenToClient.Columns["VALLAN"].Visible = grBenToClient.Columns["DTRANSACTIONDATE"].Visible = grBenToClient.Columns["CBOOKTYPECODE"].Visible = false;
            grBenToClient.ItemsSource = List;
            // The type read from index 1 follows chkFormula. When it is ticked (CheckBoxValue
            // returns 1), the rows are modDematdelReq and each is stamped with the current user,
            // today's date and IpAddress as checker. Otherwise the rows are GrossNotionalDel.
            if (Helper.CheckBoxValue(chkFormula) == 1)
            {
                var List1 = DeCompressor.Execute<List<modDematdelReq>>(lContainer[1].ListItem, "");
                List1.ForEach(p => { p.CCHECKEDBY = CurrentUser.Userid; p.DCHECKEDON = DateTime.Today; p.CCHECKEDMACKINEIP = IpAddress; });
                grBenToClientBranch.ItemsSource = List1;
            }
            else
            {
                var List1 = DeCompressor.Execute<List<GrossNotionalDel>>(lContainer[1].ListItem, "");
                grBenToClientBranch.ItemsSource = List1;
            }
            // With chkProcReqQty ticked, each main row's PERMITQTY is copied into NQUANTITYGIVEN
            // of every branch row with the same scrip code and trimmed client code. For example, a
            // main row for scrip X, client "C1 " and permit 50 sets 50 on each branch row for X
            // and "C1".
            if (lcOption == "brDematStock2890")
            {
                if (chkProcReqQty.IsChecked.Value)
                {
                    var List1 = (List<GrossNotionalDel>)grBenToClientBranch.ItemsSource;
                    foreach (var loitem in List)
                    {
                        foreach (GrossNotionalDel UpdatePledgeFromClient in List1.Where(p => p.CSCRIPCODE == loitem.CSCRIPCODE && p.CCLIENTCODE.Trim() == loitem.CCLIENTCODE.Trim()))
                            UpdatePledgeFromClient.NQUANTITYGIVEN = loitem.PERMITQTY;
                    }
                    // The branch rows were changed in place, so the grid is refreshed to redraw
                    // them.
                    grBenToClientBranch.RefreshData();
                }
            }
            // PERMITQTY becomes editable with a numeric mask of three decimals and is displayed
            // with format n3.
            grBenToClient.Columns["PERMITQTY"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;


            TextEditSettings txtsettings = new TextEditSettings();
            txtsettings.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
            txtsettings.Mask = "#,##,##,##,##0.000;";
            txtsettings.DisplayFormat = "n3";
            grBenToClient.Columns["PERMITQTY"].EditSettings = txtsettings;

            ButtonEnable(true, false, true);
            DisableControl(false);
        }
        /// <summary>
        /// For option 2890 the flags act on crud1, and Create is always disabled there whatever Add
        /// says. Other options act on crud, where Add maps to Create, Refresh to Search and Excel
        /// to Print.
        /// </summary>
        private void ButtonEnable(bool Add, bool Refresh, bool Excel)
        {
            if (lcOption == "brDematStock2890")
            {
                crud1.SetEnable(ButtonType.Create, false);
                crud1.SetEnable(ButtonType.Search, Refresh);
                crud1.SetEnable(ButtonType.Print, Excel);

            }
            else
            {
                crud.SetEnable(ButtonType.Create, Add);
                crud.SetEnable(ButtonType.Search, Refresh);
                crud.SetEnable(ButtonType.Print, Excel);
            }
        }


        /// <summary>
        /// Packs the rows to be saved into a list of compressed ListContainer entries in a fixed
        /// order. For 2890 the order is pledge grid 1, pledge grid 2, then branch rows. For other
        /// options it is main rows, then either branch modDematdelReq rows (chkFormula ticked) or
        /// import-grid rows. The whole list is compressed again and uploaded.
        /// </summary>
        private void SaveFunc()
        {
            IsLoading = true;
            List<Model.ListContainer> ListContainers = new List<Model.ListContainer>();

            if (lcOption == "brDematStock2890")
            {
                // The as-casts yield null when a grid is unbound. Empty lists are substituted so
                // the container always holds three entries at known positions.
                List<Model.PledgeTocCli> pledge1 = grPlDet1.ItemsSource as List<Model.PledgeTocCli>;
                List<Model.PledgeTocCli> pledge2 = grPlDet2.ItemsSource as List<Model.PledgeTocCli>;
                if (pledge1 == null)
                    pledge1 = new List<Model.PledgeTocCli>();
                if (pledge2 == null)
                    pledge2 = new List<Model.PledgeTocCli>();
                ListContainers.Add(new Model.ListContainer
                {
                    ListItem = DeCompressor.ExecuteCompressInByte(pledge1)
                });
                ListContainers.Add(new Model.ListContainer
                {
                    ListItem = DeCompressor.ExecuteCompressInByte(pledge2)
                });
                // Only branch rows with a positive given quantity are saved. Rows with quantities
                // 0, 5 and 0 produce a one-row list.
                List<Model.GrossNotionalDel> SaveL = ((List<Model.GrossNotionalDel>)grBenToClientBranch.ItemsSource).Where(p => p.NQUANTITYGIVEN > 0).ToList();
                if (SaveL == null)
                    SaveL = new List<Model.GrossNotionalDel>();
                ListContainers.Add(new Model.ListContainer
                {
                    ListItem = DeCompressor.ExecuteCompressInByte(SaveL)
                });
            }
            else
            {
                ListContainers.Add(new Model.ListContainer
                {
                    ListItem = DeCompressor.ExecuteCompressInByte((List<Model.BenToClientSC>)grBenToClient.ItemsSource)
                });
                if (Helper.CheckBoxValue(chkFormula) == 1)
                {
                    List<Model.modDematdelReq> SaveL = (List<Model.modDematdelReq>)grBenToClientBranch.ItemsSource;
                    if (SaveL == null)
                        SaveL = new List<Model.modDematdelReq>();
                    ListContainers.Add(new Model.ListContainer
                    {
                        ListItem = DeCompressor.ExecuteCompressInByte(SaveL)
                    });
                }
                else
                {
                    // Without chkFormula, the saved second list comes from the import grid filled
                    // by ImportClick, not from the branch grid. An empty list is sent when nothing
                    // was imported.
                    List<Model.GrossNotionalDel> SaveL = (List<Model.GrossNotionalDel>)grBenToClientImport.ItemsSource;
                    if (SaveL == null)
                        SaveL = new List<Model.GrossNotionalDel>();
                    ListContainers.Add(new Model.ListContainer
                    {
                        ListItem = DeCompressor.ExecuteCompressInByte(SaveL)
                    });
                }
            }
            byte[] arrBytes2 = DeCompressor.ExecuteCompressInByte(ListContainers);

            // OptionName is set before the upload starts. The outcome reaches the error and
            // completion handlers attached below.
            OptionName = "AddBen";

            // The GUID gives every save its own upload file name, for example AddBen_<guid>.txt.
            string lcFileName = "AddBen_" + Guid.NewGuid().ToString() + ".txt";

            objUploader = new Uploader(lcFileName, arrBytes2);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }
        /// <summary>
        /// Runs AutoHoldFormula with "PledgeAdd" and always reports success.
        /// </summary>
        private bool CommandAdd()
        {
            AutoHoldFormula("PledgeAdd");
            return true;
        }

        /// <summary>
        /// Records a history entry for options 827, 2890 or 2713 without waiting for it. When the
        /// application's license value equals one specific value or Helper.MyCondition() is true, a
        /// connection check runs first. SaveFunc is then called only from its callback if no error
        /// came back; on error the loading state is cleared. Otherwise SaveFunc runs at once.
        /// </summary>
        private void CommandSave()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            if (lcOption == "brDematStock827") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary To Client - Save Click", 827);
            if (lcOption == "brDematStock2890") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Margin Pledge To Client - Save Click", 2890);
            if (lcOption == "brDematStock2713") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary to OFS Participation - Save Click", 2713);

            if ((System.Windows.Application.Current as App).lcLicVal == "CSL-000001" || Helper.MyCondition())
            {
                IsLoading = true;
                LoadingText = "Checking Connection ....";
                // A fresh client is created, so the connection check does not share the client
                // used for the history call above.
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.CheckConnCompleted += new EventHandler<FenraTo.AddonProxy.CheckConnCompletedEventArgs>((s, e) =>
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        LoadingText = "Uploading Data to Application Server...";
                        SaveFunc();
                    }
                    else
                        IsLoading = false;
                });
                _AddonProxy.CheckConnAsync();
            }
            else
            {
                SaveFunc();
            }
        }


        private void CommandImport()
        {
            // DateCheck must pass before any file dialog opens.
            if (!DateCheck()) return;
            ImportClick();
        }

        /// <summary>
        /// Queues one file on the given upload control and starts it. The control posts to a
        /// handler URL derived from the application's service URL. The method returns the file's
        /// name on success, or logs the exception and returns null.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            try
            {

                UploadProgressBar.Items.Clear();
                Stream fsStream = null;
                fsStream = vFileInfo.OpenRead();


                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(FileName, fsStream, null));
                // "/service1.svc" in Current_Url is replaced by "/Handler/ImportHairCut.ashx". A
                // URL without that segment is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri((System.Windows.Application.Current as App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;

            }
            catch (Exception exception)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exception.Message, exception.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Reads the chosen file line by line as pipe-delimited fields, until end of file or the
        /// first blank line. Each line must pass FileCheck; the first failing line shows its
        /// message and abandons the import, leaving the import grid unbound. Option 2890 adjusts
        /// PERMITQTY on main-grid rows. Other options collect GrossNotionalDel rows, which are
        /// bound to the import grid and uploaded.
        /// </summary>
        private void ImportClick()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            if (lcOption == "brDematStock827") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary To Client - Import Click", 827);
            if (lcOption == "brDematStock2890") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Margin Pledge To Client - Import Click", 2890);
            if (lcOption == "brDematStock2713") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary to OFS Participation - Import Click", 2713);

            string lcBenFilePath = string.Empty;
            Microsoft.Win32.OpenFileDialog objOpFD = new Microsoft.Win32.OpenFileDialog();
            objOpFD.Multiselect = false;
            objOpFD.Filter = "All files (*.*)|*.*";
            // The import grid is cleared before the dialog opens, so a cancelled or abandoned
            // import leaves it empty.
            grBenToClientImport.ItemsSource = null;
            if (objOpFD.ShowDialog() == true)
            {
                Stream myStream = objOpFD.OpenFile();
                StreamReader objStreamReader = new StreamReader(myStream);
                string ReadLine = objStreamReader.ReadLine();
                List<Model.GrossNotionalDel> loitem = new List<Model.GrossNotionalDel>();
                var ActiveSegList = grBenToClient.ItemsSource as List<Model.BenToClientSC>;
                // An empty file returns here without uploading anything.
                if (ReadLine == null)
                    return;
                do
                {
                    string lcErrMsg = FileCheck(ReadLine);
                    if (!string.IsNullOrWhiteSpace(lcErrMsg))
                    {
                        MessageHelper.Show(lcErrMsg);
                        return;
                    }
                    // StringSplitOptions.None keeps empty fields, so field positions hold. For
                    // example, "A||B" gives three fields with an empty middle one.
                    string[] lcStr = ReadLine.Split(new[] { "|" }, StringSplitOptions.None);
                    if (lcOption == "brDematStock2890")
                    {
                        // For 2890 the fields are: 2 scrip, 3 client, 4 quantity, 5 giving
                        // depository and 6 giving DP id. Each is compared trimmed against the main
                        // rows.
                        foreach (Model.BenToClientSC loitem1 in ActiveSegList.Where(x => x.CSCRIPCODE.Trim() == lcStr[2].Trim() && x.CCLIENTCODE.Trim() == lcStr[3].Trim() && x.CGIVDEPOSITORY.Trim() == lcStr[5].Trim() && x.CGIVENDPID.Trim() == lcStr[6].Trim()))
                        {
                            // PERMITQTY is capped. With chkTrnModeClr unticked and QUANTITY minus
                            // NSTOCKHELD below the file quantity, the difference is used.
                            // Otherwise the file quantity is used, capped at PERMITQTYORIG.
                            // Example: QUANTITY 100, NSTOCKHELD 30 and file 80 give 70. File 50
                            // with difference 70 and PERMITQTYORIG 40 gives 40.
                            var checkqty = loitem1.QUANTITY - loitem1.NSTOCKHELD;
                            if (chkTrnModeClr.IsChecked == false && checkqty < Convert.ToDouble(lcStr[4]))
                                loitem1.PERMITQTY = checkqty;
                            else
                            {
                                if (Convert.ToDouble(lcStr[4]) > loitem1.PERMITQTYORIG)
                                    loitem1.PERMITQTY = loitem1.PERMITQTYORIG;
                                else
                                    loitem1.PERMITQTY = Convert.ToDouble(lcStr[4]);
                            }
                        }
                    }
                    else
                    {
                        // A line is kept only when fields 0 and 1 equal the selected settlement's
                        // exchange and group codes after trimming, and field 2 read as a number
                        // equals its VALLAN. Other lines are skipped without a message.
                        var lcExchCode = (leExchBookType.SelectedItem as Model.getSettlementMaster).EXCHCODE.Trim();
                        var lcBookCode = (leExchBookType.SelectedItem as Model.getSettlementMaster).GROUPCODE.Trim();
                        var lcVallan = (leExchBookType.SelectedItem as Model.getSettlementMaster).VALLAN;
                        if (lcExchCode == lcStr[0].Trim() && lcBookCode == lcStr[1].Trim() && lcVallan == Convert.ToDouble(lcStr[2]))
                        {
                            // For a CM account a 10-field line is rejected. An 11-field line needs
                            // field 9 to be nonempty and at most two characters, and field 10 to
                            // be a nonzero integer. Any other length needs at least 13 fields with
                            // field 11 nonempty and field 12 nonzero. Any rejection ends the whole
                            // import.
                            if (lbCMAccount)
                            {
                                if (lcStr.Length == 10)
                                {
                                    MessageHelper.Show("Invalid Client file for CUSA account ");
                                    return;
                                }
                                else if (lcStr.Length == 11)
                                {
                                    if (lcStr[9].Length > 2)
                                    {
                                        MessageHelper.Show("Invalid Client file for CUSA account ");
                                        return;
                                    }
                                    else if (Convert.ToString(lcStr[9]) == "" || Convert.ToInt32(lcStr[10]) == 0)
                                    {
                                        MessageHelper.Show("Settlement and Book Type not given for CUSA account ");
                                        return;
                                    }
                                }
                                else
                                {
                                    // Lengths 9 and 12 also reach this branch and are rejected,
                                    // being under 13.
                                    if (lcStr.Length < 13)
                                    {
                                        MessageHelper.Show("Invalid Client file for CUSA account ");
                                        return;
                                    }
                                    else if (Convert.ToString(lcStr[11]) == "" || Convert.ToInt32(lcStr[12]) == 0)
                                    {
                                        MessageHelper.Show("Settlement and Book Type not given for CUSA account ");
                                        return;
                                    }
                                }
                            }


                            // A 12-field line puts the product code at 11 and has no client DP
                            // fields; an 11-field line reads the CM book type and settlement from
                            // 9 and 10, every other accepted length from 11 and 12, when
                            // lbCMAccount is set.
                            if (lcStr.Length == 12)
                            {
                                loitem.Add(new Model.GrossNotionalDel
                                {
                                    CEXCHCODE = lcStr[0],
                                    CBOOKTYPECODE = lcStr[1],
                                    NSETTLEMENT = Convert.ToDouble(lcStr[2]),
                                    CCLIENTCODE = lcStr[3],
                                    CSCRIPCODE = lcStr[4],
                                    NHOLDQUANTITY = Convert.ToDouble(lcStr[5]),
                                    NRELEASEQUANTITY = Convert.ToDouble(lcStr[6]),
                                    CBENDPCODE = lcStr[7].Trim(),
                                    CBENDPID = lcStr[8].Trim(),
                                    cCusaBooktypecode = lbCMAccount ? lcStr[9] : " ",
                                    nCusaVallan = lbCMAccount ? Convert.ToInt32(lcStr[10]) : 0,
                                    NPRODUCTCODE = Convert.ToInt32(lcStr[11])
                                });
                            }
                            else
                            {
                                // Trace for a 13-field CM line: DP code comes from 9, DP id from
                                // 10, book type from 11 and settlement from 12. A 9-field non-CM
                                // line gets " " and 0 for the CM fields and no DP fields.
                                loitem.Add(new Model.GrossNotionalDel
                                {
                                    CEXCHCODE = lcStr[0],
                                    CBOOKTYPECODE = lcStr[1],
                                    NSETTLEMENT = Convert.ToDouble(lcStr[2]),
                                    CCLIENTCODE = lcStr[3],
                                    CSCRIPCODE = lcStr[4],
                                    NHOLDQUANTITY = Convert.ToDouble(lcStr[5]),
                                    NRELEASEQUANTITY = Convert.ToDouble(lcStr[6]),
                                    CBENDPCODE = lcStr[7].Trim(),
                                    CBENDPID = lcStr[8].Trim(),
                                    cCusaBooktypecode = lbCMAccount ? lcStr[lcStr.Length == 11 ? 9 : 11] : " ",
                                    nCusaVallan = lbCMAccount ? Convert.ToInt32(lcStr[lcStr.Length == 11 ? 10 : 12]) : 0,
                                });

                                // Client DP code, DP id and product code are optional trailing
                                // fields, filled only when the line is long enough. An 11-field
                                // CM line holds the book type and settlement there instead.
                                if (lcStr.Length >= 10 && !(lbCMAccount && lcStr.Length == 11))
                                    loitem[loitem.Count - 1].CCLIENTDPCODE = lcStr[9].Trim();
                                if (lcStr.Length >= 11 && !(lbCMAccount && lcStr.Length == 11))
                                    loitem[loitem.Count - 1].CCLIENTDPID = lcStr[10].Trim();
                                if (lcStr.Length >= 14)
                                    loitem[loitem.Count - 1].NPRODUCTCODE = Convert.ToInt32(lcStr[13]);
                            }
                        }
                    }
                    // A whitespace-only line ends the loop, so any lines after it are never read.
                    ReadLine = objStreamReader.ReadLine();
                } while (ReadLine != null && !string.IsNullOrWhiteSpace(ReadLine));
                // The collected rows are bound even for option 2890, where the list stays empty
                // because that path only edits main-grid rows.
                grBenToClientImport.ItemsSource = loitem;

                if (lbCMAccount)
                {
                    grBenToClientImport.Columns["cCusaBooktypecode"].Visible = grBenToClientImport.Columns["nCusaVallan"].Visible = true;
                }

                // For options other than 2890 the view switches to the fourth tab. The main grid
                // is refreshed because 2890 changes its rows in place.
                if (lcOption != "brDematStock2890")
                    tabControl.SelectedIndex = 3;
                grBenToClient.RefreshData();

                // The imported rows are compressed and uploaded under OptionName "ImpBen". The
                // GUID file name is kept in tcBenidxmlfile. No error or completion handlers are
                // attached to this uploader.
                var arrBytes1 = (DeCompressor.ExecuteCompressInByte(loitem));

                OptionName = "ImpBen";

                tcBenidxmlfile = "ImpBen_" + Guid.NewGuid().ToString() + ".txt";

                objUploader = new Uploader(tcBenidxmlfile, arrBytes1);
                objUploader.StartUpload();
            }
        }

        /// <summary>
        /// Returns an error message, or an empty string when the line is acceptable. A line without
        /// a pipe fails. Option 2890 needs at least 5 fields, and others need at least 9. For
        /// example, "A|B|C" gives 3 fields and fails for every option.
        /// </summary>
        string FileCheck(string ReadLine)
        {

            if (ReadLine.IndexOf("|") < 0)
                return "Not a valid File";
            string[] lcListsProgram = ReadLine.Split(new[] { "|" }, StringSplitOptions.None);
            if (lcOption == "brDematStock2890" && lcListsProgram.Length < 5)
                return "File is not in Correct Type";
            if (lcOption != "brDematStock2890" && lcListsProgram.Length < 9)
                return "File is not in Correct Type";
            return "";
        }

        /// <summary>
        /// Detaches itself, clears loading and reports success. The downloaded file is opened
        /// through UnZipFileOpen only when the user answers OK.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            IsLoading = false;
            var result = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkOnly);
            if (result == ErrorWindow.Result.OK)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Records a history entry, then packs the main rows and uploads them for export under
        /// OptionName "ExportToExcel". When chkFormula is ticked, only rows with PERMITQTY above
        /// zero are sent, so rows 0, 10 and 0 send one row. The formula grid's MarginFunding rows
        /// are then added as a second container.
        /// </summary>
        private void CommandExcel()
        {

            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            if (lcOption == "brDematStock827") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary To Client - Excel Click", 827);
            if (lcOption == "brDematStock2890") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Margin Pledge To Client - Excel Click", 2890);
            if (lcOption == "brDematStock2713") _AddonProxy.OptionHistoryAsync("Day-To-Day", "Demat Stock Transfer - Beneficiary to OFS Participation - Excel Click", 2713);

            List<Model.ListContainer> ListContainers = new List<Model.ListContainer>();
            var ActiveSegList = (List<Model.BenToClientSC>)grBenToClient.ItemsSource;
            if (chkFormula.IsChecked.Value)
                ActiveSegList = ActiveSegList.Where(x => x.PERMITQTY > 0).ToList();
            ListContainers.Add(new Model.ListContainer
            {
                ListItem = DeCompressor.ExecuteCompressInByte(ActiveSegList)
            });
            if (chkFormula.IsChecked.Value)
                ListContainers.Add(new Model.ListContainer
                {
                    ListItem = DeCompressor.ExecuteCompressInByte((List<Model.MarginFunding>)grBenToClientFormula.ItemsSource)
                });
            byte[] arrBytes2 = DeCompressor.ExecuteCompressInByte(ListContainers);

            OptionName = "ExportToExcel";

            string lcFileName = "ExpExcl_" + Guid.NewGuid().ToString() + ".txt";

            objUploader = new Uploader(lcFileName, arrBytes2);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
            // Loading state and the flipper timer start only after the upload has been started.
            IsLoading = true;
            myFlipper.StartTimer();
            LoadingText = "Export to Excel";
        }
        /// <summary>
        /// When ExcelFileName holds a name, the user is offered a save dialog for that name with
        /// ".zip" appended. The download starts only if the dialog is confirmed. The dialog and its
        /// opened stream are handed to DownloadEngine before DownloadFile is called. A blank name
        /// shows a "Details does not exist" message instead.
        /// </summary>
        void ExcelCompl()
        {
            if (!string.IsNullOrWhiteSpace(ExcelFileName))
            {
                var result = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                try
                {
                    // A new engine is made on every call. The completion handler is attached
                    // before any download begins and detaches itself when it runs.
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                    string loFile = ExcelFileName + ".zip";
                    SaveFileDialog fileDialog = new SaveFileDialog();

                    fileDialog.FileName = loFile;

                    var loRes = fileDialog.ShowDialog();
                    if (loRes == true)
                    {
                        DownloadEngine.fileStream = fileDialog.OpenFile();
                        DownloadEngine.fileDialog = fileDialog;

                        DownloadEngine.DownloadFile(loFile, fileDialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }


                }
                catch (Exception Ex)
                {
                    // Any exception raised while preparing or starting the download is shown to
                    // the user instead of propagating.
                    MessageHelper.Show(Ex.Message, "Error");
                }

            }
            else
            {
                MessageHelper.Show("Details does not exist");

            }
        }
        /// <summary>
        /// Detaches itself and clears loading. When no error came back, it shows a confirmation
        /// window.
        /// </summary>
        private void _AddonProxy_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
        {
            _AddonProxy.DownloadFileCompleted -= new EventHandler<DownloadFileCompletedEventArgs>(_AddonProxy_DownloadFileCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                ConfirmationWindow confrmpopUP = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");

                confrmpopUP.WorkDone += (confirmed =>
                {
                    if (!confirmed)
                    {
                        return;
                    }
                });
                confrmpopUP.Show();
            }
        }

        /// <summary>
        /// On Yes, PERMITQTY is set to zero for every row in the bound list with a nonblank giving
        /// depository, whether or not the row is currently visible. On No or Cancel the checkbox is
        /// unticked again. Focus returns to the checkbox in both cases.
        /// </summary>
        private void chkMarkPerQty_Checked(object sender, RoutedEventArgs e)
        {
            var messageBoxResult = MessageHelper.Show("Would you like to Mark Zero for All Permissible Quantity ?", "Alert", MsgBoxBtnType.YesNoCancel);
            if (messageBoxResult == ErrorWindow.Result.Yes)
            {
                var ActiveSegList = (List<Model.BenToClientSC>)grBenToClient.ItemsSource;
                if (ActiveSegList != null && ActiveSegList.Count > 0)
                {
                    List<Model.BenToClientSC> _BenToClientSCTem = new List<Model.BenToClientSC>();
                    for (int count = 0; count < grBenToClient.VisibleRowCount; count++)
                        _BenToClientSCTem.Add(grBenToClient.GetRow(count) as Model.BenToClientSC);
                    // The copied list holds the same row objects, so setting PERMITQTY here
                    // changes the rows the grid shows.
                    ActiveSegList.Select(x => x).ToList().ForEach(p =>
                        {
                            if (!(string.IsNullOrWhiteSpace(p.CGIVDEPOSITORY)))
                                if (p.CGIVDEPOSITORY.Trim() != "")
                                    p.PERMITQTY = 0.000;
                        });
                    // The same list is rebound and refreshed because the rows were changed in
                    // place.
                    grBenToClient.ItemsSource = ActiveSegList;
                    grBenToClient.RefreshData();
                    AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => { chkMarkPerQty.Focus(); }));
                }
            }
            else
            {
                chkMarkPerQty.IsChecked = false;
                AppControls.MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => { chkMarkPerQty.Focus(); }));

            }


        }


        private void leBenDp_LostFocus(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// Space toggles the reason editor's popup, opening it when closed and closing it when
        /// open.
        /// </summary>
        private void txtReason_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (txtReason.IsPopupOpen)
                    txtReason.ClosePopup();
                else
                    txtReason.ShowPopup();
            }
        }
    }
}
