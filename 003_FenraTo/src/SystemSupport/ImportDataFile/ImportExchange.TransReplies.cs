/// <summary >
///  Import Exchange package file
///  Class  ImportExchange : Import  Exchange packge file
/// </summary>
#region system defined namespaces
using System;
using System.Data;
using System.Linq;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Reflection;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Resources;
using AppControls;
using DevExpress.Xpf.Grid;
using ServerSerialization;
using FenraTo.LDErrorWriter;
using Model;
using System.Collections;
using FenraTo.SystemSupportProxy;
using DevExpress.Printing;
using System.Diagnostics;
using Microsoft.Win32;
using System.IO;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using DevExpress.Utils;
using System.ServiceModel;
#endregion


namespace FenraTo.SystemSupport.ImportDataFile
{
    /// <summary>
    /// Interaction logic for ImportExchange.xaml
    /// </summary>
    public partial class ImportExchange : BaseControl, IBaseControl
    {
        #region Webservice Calls
        /// <summary>
        /// Web Service Completed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mClient_getExpoDemattransCompleted(object sender, FenraTo.SystemSupportProxy.getExpoDemattransCompletedEventArgs e)
        {
            List<ListContainer> WsResult = new List<ListContainer>();
            List<clsZipFile> loZiparray = new List<clsZipFile>();
            if (e.Error == null) loZiparray = e.Result;
            IsLoading = false;
            // The first zip carries the export package and the second carries the serialized
            // lists, so index 1 must exist before any row is read. Execute is reached only when
            // ErrorHandle returns true, because && stops at the first false.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(loZiparray[1], out WsResult))
            {
                if (!string.IsNullOrWhiteSpace(e.WarningMsg)) MessageHelper.Show(e.WarningMsg);
                // A package whose name contains "No Data Found" skips the encrypt and save steps,
                // but the grids below are still rebuilt from the returned lists.
                if (!Convert.ToString(e.Result[0].ZipName).Contains("No Data Found"))
                {
                    // The check runs against the rows loaded by the previous call, because
                    // _ExchSpanMar is replaced only further down. Encryption happens when at least
                    // one of those rows has EncryptFile set to 1.
                    if (_ExchSpanMar.Where(x => x.EncryptFile == 1).Count() > 0)
                    {
                        // The package bytes are written to disk and the resulting path is kept.
                        // The folder to encrypt is derived from that path.
                        string Path = PrintFactory.WriteTextFile(e.Result[0].ZipStream, e.Result[0].ZipName, true);

                        // Encryption depends on Encrypt.exe being present in the Windows system
                        // directory. Without it the package is still offered for saving below.
                        if (File.Exists(Environment.SystemDirectory + "\\Encrypt.exe"))
                        {
                            // The folder is derived by replacing ".zip" with a backslash in the
                            // written path. For example, "C:\\Out\\Pkg.zip" becomes
                            // "C:\\Out\\Pkg\\", and every file in that folder is listed.
                            string[] files = Directory.GetFiles((Path.Replace(".zip", "\\")) ?? "");
                            foreach (string file in files)
                            {
                                // One encrypter process is started per file, with the path quoted
                                // so that spaces survive as a single argument.
                                ProcessStartInfo info = new ProcessStartInfo(Environment.SystemDirectory + "\\Encrypt.exe");
                                string loStr = "\"" + file + "\"";
                                info.Arguments = loStr;
                                Process loProcess = Process.Start(info);
                                loProcess.EnableRaisingEvents = true;
                                // Each process gets up to 60000 ms, that is 60 seconds, before the
                                // loop moves on to the next file, so files are handled one after
                                // another.
                                loProcess.WaitForExit(60000);
                                // When the process exits, the handler tries to kill and dispose it
                                // and discards any exception this raises.
                                loProcess.Exited += (s, mkl) => {
                                    try
                                    {
                                        loProcess.Kill();
                                        loProcess.Dispose();
                                    }
                                    catch (Exception ex)
                                    {

                                    }
                                };
                            }
                            // The user is told where the files are, and the folder of the first
                            // file is handed to the shell to open. When no files were found, this
                            // step is skipped.
                            if (files != null && files.Length > 0)
                            {
                                MessageHelper.Show("Encrypted file save on this folder " + System.IO.Path.GetDirectoryName(files[0]));
                                System.Diagnostics.Process.Start(System.IO.Path.GetDirectoryName(files[0]) ?? "");
                            }
                        }
                    }

                    // The save prompt appears whether or not encryption ran.
                    var res = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                    if (res == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog saveFileDialog1 = new SaveFileDialog();
                        saveFileDialog1.DefaultExt = "*.zip";
                        saveFileDialog1.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        // The dialog suggests the package name from the server, and filter index 1
                        // selects the zip filter.
                        saveFileDialog1.FileName = e.Result[0].ZipName;

                        saveFileDialog1.FilterIndex = 1;
                        
                        // ShowDialog returns a nullable bool, so only an explicit true counts as a
                        // confirmed save.
                        var result = saveFileDialog1.ShowDialog();
                        if (result == true)
                        {
                            // The raw package bytes are written unchanged to the stream the dialog
                            // opens for the chosen file.
                            BinaryWriter binWriter = new BinaryWriter(saveFileDialog1.OpenFile());
                            binWriter.Write(e.Result[0].ZipStream);
                            binWriter.Close();
                            var result1 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            // The saved file is handed to UnZipFileOpen only after the user
                            // confirms the success message with OK.
                            if (result1 == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(saveFileDialog1.FileName);
                            grdImportExchange.Focus();
                        }
                    }
                }
                // The containers come in a fixed order: index 0 holds the exchange rows, 1 the
                // CDSL demat rows and 2 the NSDL demat rows.
                _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(WsResult[0].ListItem, "");
                _DematCDSLTab = DeCompressor.Execute<List<ModDematCDSLTab1>>(WsResult[1].ListItem, "");
                _DematNSDLTab = DeCompressor.Execute<List<ModDematNSDLTab1>>(WsResult[2].ListItem, "");
                // Clearing ItemsSource before assigning the new list makes the grid rebind even
                // when the same list object is passed again.
                grdImportExchange.ItemsSource = null;
                grdImportExchange.ItemsSource = _ExchSpanMar;
                // The exchange code, group code, VALLAN and depository are read from whichever row
                // is focused after the rebind. These values drive the demat filters and the tab
                // headers.
                string TextSelected = grdImportExchange.GetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["EXCHCODE"]) as string;
                string TextSelected1 = grdImportExchange.GetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["GROUPCODE"]) as string;
                object TextSelected2 = grdImportExchange.GetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["VALLAN"]);
                object CDEPOSITORY = grdImportExchange.GetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns["CDEPOSITORY"]);
                if (_DematCDSLTab != null && _DematCDSLTab.Count > 0)
                {
                    if (TextSelected != null)
                    {
                        // The grid cell holds one code (or a list of codes). A row is kept when its
                        // exchange and DSTRING both match, and rows with an empty or null DDATE1
                        // are always dropped.
                        var loFilteredDematCDSLTab = _DematCDSLTab.Where(x => x.DDATE1 != "" && x.DDATE1 != null && 
                            (((object)TextSelected) is string && Convert.ToString(x.CEXCHANGE) == Convert.ToString(((object)TextSelected))
                            || (((object)TextSelected) is IList) && ((IList)((object)TextSelected)).Contains(x.CEXCHANGE))
                            && (((object)TextSelected1) is string && Convert.ToString(x.DSTRING) == Convert.ToString(((object)TextSelected1))
                            || (((object)TextSelected1) is IList) && ((IList)((object)TextSelected1)).Contains(x.DSTRING))).ToList();

                        if (loFilteredDematCDSLTab != null && loFilteredDematCDSLTab.Count > 0)
                        {
                            grid1.AutoGenerateColumns = AutoGenerateColumnsMode.None;
                            // Column widths are set from the focused row's depository value before
                            // the filtered rows are bound.
                            BestFitColumns(CDEPOSITORY.ToString());
                            grid1.ItemsSource = loFilteredDematCDSLTab.ToList();
                            // The header is built from the focused row's values. For example,
                            // exchange "AB" with VALLAN 5 gives "AB-5-Demat Export". The same
                            // header is used when nothing matched, so the tab still names the
                            // selection.
                            dxTab.Header = TextSelected + "-" + TextSelected2 + "-Demat Export";
                        }
                        else
                        {
                            grid1.ItemsSource = null;
                            dxTab.Header = TextSelected + "-" + TextSelected2 + "-Demat Export";
                        }
                    }
                }
                if (_DematNSDLTab != null && _DematNSDLTab.Count > 0)
                {
                    if (TextSelected != null)
                    {
                        // The NSDL rows use the same rule as the CDSL filter above: drop rows with
                        // no DDATE1, then match the exchange and DSTRING against the focused row.
                        var loFilteredDematNSDLTab = _DematNSDLTab.Where(x => x.DDATE1 != "" && x.DDATE1 != null 
                            && (((object)TextSelected) is string && Convert.ToString(x.CEXCHANGE) == Convert.ToString(((object)TextSelected))
                            || (((object)TextSelected) is IList) && ((IList)((object)TextSelected)).Contains(x.CEXCHANGE))
                            && (((object)TextSelected1) is string && Convert.ToString(x.DSTRING) == Convert.ToString(((object)TextSelected1))
                            || (((object)TextSelected1) is IList) && ((IList)((object)TextSelected1)).Contains(x.DSTRING))).ToList();

                        if (loFilteredDematNSDLTab != null && loFilteredDematNSDLTab.Count > 0)
                        {
                            // Unlike the CDSL grid, this grid is bound without a BestFitColumns
                            // call.
                            grid2.AutoGenerateColumns = AutoGenerateColumnsMode.None;
                            grid2.ItemsSource = loFilteredDematNSDLTab;
                            tabItemDNSDL.Header = TextSelected + "-" + TextSelected2 + "-Demat Export";
                        }
                        else
                        {
                            grid2.ItemsSource = null;
                            tabItemDNSDL.Header = TextSelected + "-" + TextSelected2 + "-Demat Export";
                        }

                    }
                }
                // The third zip is optional. When it is present, its first two containers each
                // become a generated tab, headed "CUSA Offmarket" and "CUSA Inter Depo."
                // respectively.
                if (loZiparray.Count >= 3 && loZiparray[2] != null)
                {
                    List<ListContainer> WsResult1 = new List<ListContainer>();
                    DeCompressor.Execute(loZiparray[2], out WsResult1);
                    GenAutoTab(DeCompressor.Execute<List<ModCusaCDSL>>(WsResult1[0].ListItem, ""), "CUSA Offmarket");
                    GenAutoTab(DeCompressor.Execute<List<ModCusaCDSL>>(WsResult1[1].ListItem, ""), "CUSA Inter Depo.");
                }
            }
            // The timer is stopped on every path, including when the error or decompress check
            // failed.
            myTimer.StopTimer();
        }

        private void GenAutoTab(List<ModCusaCDSL> loModCusa,string Heading)
        {
            // The generated tab uses its own tab, grid and view, so the shared dxTab, grid1 and
            // dgv1 fields keep pointing at the demat tab. A tab with the same heading is replaced.
            foreach (var loOldTab in tabDemat.Items.OfType<DXTabItem>().Where(x => Equals(x.Header, Heading)).ToList())
                tabDemat.Items.Remove(loOldTab);
            // A new tab, grid and view are created on each call and are not kept in fields.
            DXTabItem loTab = new DXTabItem() { Header = Heading };
            GridControl loGrid = new GridControl() { HorizontalAlignment = HorizontalAlignment.Stretch, VerticalAlignment = VerticalAlignment.Stretch };
            // EvraNex is used as the grid view here, with ShowTotalSummary on and ShowGroupPanel
            // off.
            EvraNex loView = new EvraNex() { ShowTotalSummary = true, ShowGroupPanel = false };
            loGrid.View = loView;
            // Columns are generated from the heading before the rows are bound, so the grid does
            // not build its own columns from the data.
            DematGridColumnGenerator(loGrid, Heading);
            loGrid.ItemsSource = loModCusa;
            loTab.Content = loGrid;
            tabDemat.Items.Add(loTab);
        }
        /// <summary>
        /// Web Service Completed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mClient_BFTransCompleted(object sender, FenraTo.SystemSupportProxy.BFTransCompletedEventArgs e)
        {
            // The loading state is cleared before the error check, so it is reset even when the
            // call failed.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                string flag = string.Empty;
                // Any reply containing "99" anywhere counts as success. Any other reply is kept as
                // text, so "E12" becomes "Failed:~E12".
                if (e.Result.Contains("99")) flag = "Success";
                else flag = "Failed:~" + e.Result;
                List<ExchSpanMarginSC> BFTrans = new List<ExchSpanMarginSC>();
                // The grid's current source is cast back to a list of ExchSpanMarginSC, so the
                // flags are set on the same objects the grid displays.
                BFTrans = (List<ExchSpanMarginSC>)grdImportExchange.ItemsSource;
                // The user state passed with the request identifies which rows this reply belongs
                // to.
                string state = e.UserState.ToString();
                foreach (var item in BFTrans)
                {
                    // Matching uses substring containment, not equality. With state "X1G210", a
                    // row with exchange "X1", group "G2" and VALLAN 1 matches, because "1" occurs
                    // in the text. Every row that matches is flagged.
                    if (state.Contains(item.EXCHCODE) && state.Contains(item.GROUPCODE) && state.Contains(item.VALLAN.ToString()))
                        item.ErrorFlag = flag;
                }
                grdImportExchange.ItemsSource = BFTrans;
                // The list object does not change, so RefreshData is what makes the grid redraw
                // the new ErrorFlag values.
                grdImportExchange.RefreshData();
                BFTrans = null;
                flag = null;
                state = null;
            }
        }
        /// <summary>
        /// Web Service Completed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mClient_getCloseOutTranDateCompleted(object sender, getCloseOutTranDateCompletedEventArgs e)
        {
            try
            {
                // The handler unsubscribes itself first, so one subscription handles exactly one
                // reply. Without this, a later request that subscribes again would run this code
                // more than once.
                mClient.getCloseOutTranDateCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getCloseOutTranDateCompletedEventArgs>(mClient_getCloseOutTranDateCompleted);
                IsLoading = false;
                List<ListContainer> WsResult = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out WsResult))
                {
                    // Index 0 always holds the exchange rows. The containers at indexes 1 to 3 are
                    // read only for the brImpindfile2735 option.
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(WsResult[0].ListItem, "");
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        if (OptionName == "brImpindfile2735")
                        {
                            listExchange = DeCompressor.Execute<List<getExchangemaster>>(WsResult[1].ListItem, "");
                            _BookType = DeCompressor.Execute<List<Booktype>>(WsResult[2].ListItem, "");
                            loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(WsResult[3].ListItem, "");
                            ComboBoxEditSettings Exch = new ComboBoxEditSettings();
                            // The exchange editor shows and stores the same CODE field, so the
                            // cell value is the code itself.
                            Exch.DisplayMember = Exch.ValueMember = "CODE";
                            Exch.ItemsSource = listExchange;
                            Exch.AutoComplete = Exch.ImmediatePopup = true;
                            gcTrfExchBook.EditSettings = Exch;
                            BookCombo.DisplayMember = "BookType";
                            BookCombo.ValueMember = "BookType";
                            // Each book code is forced to exactly four characters: "AB" becomes
                            // "AB  " and "ABCDE" becomes "ABCD". The comparison below trims both
                            // sides, so the padding does not affect matching.
                            foreach (var item in _BookType) { item.Code = item.Code.PadRight(4).Substring(0, 4); }
                            BookCombo.ItemsSource = _BookType;
                            // Only the transfer exchange, book type and settlement number columns
                            // are opened for editing here.
                            gcTrfExchBook.AllowEditing = gcTrfBookType.AllowEditing = gcTrfSettlementNo.AllowEditing = DefaultBoolean.True;
                            foreach (var item in _ExchSpanMar)
                            {
                                item.tcOption = "brImpindfile2735";
                                // Each row defaults to the first exchange in the list. Its group
                                // name is set from the book type whose trimmed code equals that
                                // exchange's code, for example exchange "AB" matching book code
                                // "AB  ". When there is no such book type, the group name is left
                                // unchanged.
                                item.TRFEXCHCODE = listExchange[0].CODE;
                                Booktype type = _BookType.Where(x => x.Code.Trim() == listExchange[0].CODE.Trim()).FirstOrDefault();
                                if (type != null)
                                    item.TRFGROUPNAME = type.BookType;
                            }
                        }
                        grdImportExchange.ItemsSource = _ExchSpanMar;
                        colMemberCode.Visible = true;
                        // The member lookup is filled from the client list carried on the reply,
                        // and the member column is made visible.
                        leMemberCode.ItemsSource = e._clientList;
                        grdImportExchange.Focus();
                        object val = grdImportExchange.GetCellValue(grdImportExchange.View.FocusedRowHandle, grdImportExchange.Columns[1]);
                        // string.Concat treats null as empty, so the result equals
                        // "brImpindfile2735" only when the focused row's second column is null or
                        // empty and this option is active. For example, a null value gives " FO
                        // Delivery", while "X" gives "Xbr..." and so " Close Out Details".
                        TabCloseout1.Header = string.Concat(val, OptionName) == "brImpindfile2735" ? " FO Delivery" : " Close Out Details";
                    }
                }
                else
                {
                    // This header is set when the error check or the decompress step fails.
                    TabCloseout1.Header = "Close Out Details";
                }
            }
            catch (Exception ex)
            {
                // The loading state is reset here as well, because the exception may be thrown
                // before or after the reset above.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Web Service Completed Event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mClient_getImportExchangeTransdateCompleted(object sender, FenraTo.SystemSupportProxy.getImportExchangeTransdateCompletedEventArgs e)
        {
            try
            {
                // As in the close-out handler, the handler unsubscribes itself so that a
                // re-subscribed request does not run it twice.
                mClient.getImportExchangeTransdateCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getImportExchangeTransdateCompletedEventArgs>(mClient_getImportExchangeTransdateCompleted);
                IsLoading = false;
                List<ListContainer> WsResult = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out WsResult))
                {
                    // The containers come in a fixed order: 0 holds the exchange rows, 1 the DP
                    // reasons, 2 the setup parameters and 3 the member codes.
                    _ExchSpanMar = DeCompressor.Execute<List<ExchSpanMarginSC>>(WsResult[0].ListItem, "");
                   
                    _Dpperson = DeCompressor.Execute<List<ModdpreasonSC>>(WsResult[1].ListItem, "");
                    _Setuppar = DeCompressor.Execute<List<GetSetupParameters>>(WsResult[2].ListItem, "");
                    _membercode = DeCompressor.Execute<List<ModSettleExchMast>>(WsResult[3].ListItem, "");
                    // The reason combo is bound only when reasons were returned, so an empty reply
                    // leaves its previous items in place.
                    if (_Dpperson != null && _Dpperson.Count > 0)
                    {
                        ccboReson.ItemsSource = _Dpperson;
                    }
                    if (_ExchSpanMar != null && _ExchSpanMar.Count > 0)
                    {
                        if (OptionName == "brImpindfile2337" || OptionName == "brexpindfl2884")
                        {
                            // For these two options the grid shows a copy with duplicates removed
                            // according to ListComparer. _ExchSpanMar itself keeps every row.
                            List<ExchSpanMarginSC> uniqueList = _ExchSpanMar.Distinct(new ListComparer()).ToList();
                            grdImportExchange.ItemsSource = uniqueList;
                        }
                        else
                        {

                            grdImportExchange.ItemsSource = _ExchSpanMar;
                            if (OptionName == "brImpindfile2332" || OptionName == "brImpindfile2331" ||
                                 OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866" || OptionName == "brImportUtil2370" ||
                                 OptionName == "brImpindfile2342" || OptionName == "brImpindfile2668" || OptionName=="brImpindfile2858") //2668 -MemberImport
                            {
                                // The financial posting button is enabled only for
                                // brImpindfile2866.
                                if (OptionName == "brImpindfile2866") btnbasic.EnableButton(ButtonType.FinacialPostingCTCL, true);
                                foreach (ExchSpanMarginSC item in _ExchSpanMar)
                                {
                                    // A row is auto-loaded only when its margin file path is set
                                    // and the file exists on disk.
                                    if (!string.IsNullOrWhiteSpace(item.TCEXCHMARGINFILE) && File.Exists(item.TCEXCHMARGINFILE))
                                    {
                                        item.Nselect = true;
                                        // The row is made current and selected before the file
                                        // button handler runs. The handler receives null
                                        // arguments, so it must work from the grid's current item.
                                        this.grdImportExchange.CurrentItem = this.grdImportExchange.SelectedItem = item;
                                        this.ctxtFileName_DefaultButtonClick(null, null);
                                    }
                                }
                                if (OptionName == "brImpindfile2668")
                                {
                                    colMemberCode.Visible = true; //2668 -MemberImport
                                    leMemberCode.ItemsSource = _membercode;
                                }
                                if (OptionName == "brImpindfile2342" || OptionName == "braddonpart22504")
                                {
                                    // For the brImpindfile2342 option, sample files are read from
                                    // the container at index 5.
                                    loSampleFiles = DeCompressor.Execute<List<SampleFiles>>(WsResult[5].ListItem, "");
                                }
                            }
                        }

                        // Focus is placed on the first column so that keyboard entry starts at the
                        // left of the grid.
                        grdImportExchange.CurrentColumn = grdImportExchange.Columns[0];
                        grdImportExchange.Focus();
                        // The Count > 4 check ensures the container at index 4 exists before it is
                        // read.
                        if (OptionName == "brexpindfl2346" && WsResult != null && WsResult.Count > 4 && WsResult[4].ListItem != null)
                        {
                            // The list is deserialized directly here, and "as" yields null when
                            // the payload is not a list of ExchSpanMarginSC.
                            List<ExchSpanMarginSC> d = ServerSerialization.Client.Deserialize(WsResult[4].ListItem) as List<ExchSpanMarginSC>;
                            foreach (var item in d)
                            {
                                // Saved rows are matched on exchange, group and VALLAN, and only
                                // the first match is used. Saved rows with no matching loaded row
                                // are ignored.
                                ExchSpanMarginSC li = _ExchSpanMar.Where(X => X.EXCHCODE == item.EXCHCODE && X.GROUPCODE == item.GROUPCODE && X.VALLAN == item.VALLAN).FirstOrDefault();
                                if (li != null)
                                {
                                    // Values are copied onto the objects already in _ExchSpanMar
                                    // instead of replacing them, so rows bound to the grid keep
                                    // their identity.
                                    li.Nselect = item.Nselect;
                                    li.GROUPNAME = item.GROUPNAME;
                                    li.OPERATION = item.OPERATION;
                                    li.CSEGMENTPERMITTED = item.CSEGMENTPERMITTED;
                                    li.TCEXCHMARGINFILE = item.TCEXCHMARGINFILE;
                                    li.TDCLOSEOUT = item.TDCLOSEOUT;
                                    li.NSEPERATEFILE = item.NSEPERATEFILE;
                                    li.COOWNCODE = item.COOWNCODE;
                                    li.FIBSACCT = item.FIBSACCT;
                                    li.CSCRIPCODE = item.CSCRIPCODE;
                                    li.CSCRIPNAME = item.CSCRIPNAME;
                                    li.DOPDATE = item.DOPDATE;
                                    li.NENTIRESERIES = item.NENTIRESERIES;
                                    li.NNSDLEDPM = item.NNSDLEDPM;
                                    li.DEXCUTIONDT = item.DEXCUTIONDT;
                                    li.CORDERBY = item.CORDERBY;
                                    li.NREASONCODE = item.NREASONCODE;
                                    li.NDIRECTCDSLNSDL = item.NDIRECTCDSLNSDL;
                                    li.cMainmember = item.cMainmember;
                                    li.NCDSLPOCKENBL = item.NCDSLPOCKENBL;
                                    li.NSPEEDAUTOUPLOAD = item.NSPEEDAUTOUPLOAD;
                                    li.NSTOCKHOLTRANS = item.NSTOCKHOLTRANS;
                                    li.NBENACCTRANSF = item.NBENACCTRANSF;
                                    li.NPHYBATCHTRF = item.NPHYBATCHTRF;
                                    li.NPRIFXFORMAT = item.NPRIFXFORMAT;
                                    li.NEASIFORMAT = item.NEASIFORMAT;
                                    li.NUCCCOMPULSORY = item.NUCCCOMPULSORY;
                                    li.WapOperation = item.WapOperation;
                                    li.CNINERESON = item.CNINERESON;
                                    li.NCLUBCOMMISIN = item.NCLUBCOMMISIN;
                                    li.CCERTIFICATESUB = item.CCERTIFICATESUB;
                                }
                            }
                        }
                    }
                    else MessageHelper.Show("No Record Found");
                }
            }
            catch (Exception ex)
            {
                // The loading state is reset and the exception is logged under this method's name.
                // The user sees no message.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
