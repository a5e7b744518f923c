/*
 * Helpers for moving files to and from the client and for showing reports. UploadFile and
 * UploadEventArgs carry the state of a transfer, and UploadFile raises change notifications for
 * its store URL and loaded flag. MyUploader reads a local file into memory, hands the bytes to an
 * Uploader and relays the Uploader's completion event once the item reaches the Uploaded state.
 * PrintFactory takes zipped report bytes and, depending on a numeric option, prints the unzipped
 * text to the default printer through cmd, saves the zip through a save dialog or opens the text
 * in Notepad; it also shows report models in DevExpress windows or docked panels.
 * ReportPreviewModel1 either creates a report from a referenced assembly or returns a preview
 * model backed by a service client.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Controls;
using AppControls.Helpers;
using Microsoft.Win32;
using Model;
using DevExpress.Xpf.Printing;

namespace FenraTo
{
    /// <summary>
    /// Only FileStoreUrl and Loaded raise PropertyChanged; Name, Size and Contents are plain
    /// auto-properties, so bound views are not told when they change.
    /// </summary>
    public class UploadFile : INotifyPropertyChanged
    {
        private string _FileStoreUrl;
        private bool _Loaded;

        public string Name { get; set; }
        public double Size { get; set; }

        public string FileStoreUrl
        {
            get
            {
                return _FileStoreUrl;
            }
            set
            {
                _FileStoreUrl = value;
                NotifyChange("FileStoreUrl");
            }
        }

        public List<byte[]> Contents { get; set; }

        public bool Loaded
        {
            get
            {
                return _Loaded;
            }
            set
            {
                _Loaded = value;
                NotifyChange("Loaded");
            }
        }

        /// <summary>
        /// Raises one PropertyChanged event for each name given, in the order given, and does
        /// nothing when no handler is attached.
        /// </summary>
        protected void NotifyChange(params string[] properties)
        {
            if (PropertyChanged != null)
            {
                foreach (string prop in properties)
                    PropertyChanged(this, new PropertyChangedEventArgs(prop));
            }
        }

        #region INotifyPropertyChanged Members

        public event PropertyChangedEventHandler PropertyChanged;

        #endregion
    }

    public class UploadEventArgs : EventArgs
    {
        private bool _IsFileUploaded;
        /// <summary>
        /// The single text argument fills both ErrorText and Message, so the two start out equal.
        /// </summary>
        public UploadEventArgs(bool IsUploaded, string ErrorText)
        {
            IsFileUploaded = IsUploaded;
            this.ErrorText = ErrorText;
            this.Message = ErrorText;
        }
        public bool IsFileUploaded
        {
            get
            {
                return _IsFileUploaded;
            }
            set
            {
                _IsFileUploaded = value;
            }
        }
        private string _ErrorText;
        public string ErrorText
        {
            get
            {
                return _ErrorText;
            }
            set
            {
                _ErrorText = value;
            }
        }
        private string _Message;
        public string Message
        {
            get
            {
                return _Message;
            }
            set
            {
                _Message = value;
            }
        }
    }
    /// <summary>
    /// Holds one Uploader at a time: StartFileUpload creates it and attaches both handlers, each
    /// handler detaches itself when it fires, and Dispose detaches whatever is still attached and
    /// releases the Uploader.
    /// </summary>
    public class MyUploader : IDisposable
    {
        Uploader _Uploader = null;
        BaseControl _BaseControl = null;//To force the screen to lock while the file is being uploaded.
        public delegate void UploadFileCompletedHandler(object sender, UploadItemEventArgs e);
        public event UploadFileCompletedHandler UploadFileCompleted;

        public EvraNex _TableView { get; set; }
        public string FileName { get; set; }
        public bool IsSendMailonCompleted { get; set; }
        public string UploadHandlerLink { get; set; }

        public MyUploader()
        {
        }
        /// <summary>
        /// On failure the loading lock on the base control is lifted, if one is set, and the
        /// Uploader's message is shown to the user.
        /// </summary>
        void _Uploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            if (_BaseControl != null)
                _BaseControl.IsLoading = false;
            MessageHelper.Show(e.Message);
            // Detaching here keeps a later error from the same Uploader from showing a second
            // message.
            _Uploader.UploadError -= _Uploader_UploadError;
            _Uploader.FileUploadCompleted += _Uploader_FileUploadCompleted;
        }

        void _Uploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {

            // The state is compared as text, so only an item whose state prints as Uploaded is
            // forwarded; any other state is ignored and the handler stays attached for the next
            // callback.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                // The handler is detached before the event is raised, so a further completion
                // callback from the same Uploader is not forwarded a second time.
                _Uploader.FileUploadCompleted -= _Uploader_FileUploadCompleted;
                if (UploadFileCompleted != null)
                    UploadFileCompleted(this, e);

            }
        }
        /// <summary>
        /// Reads the whole file into memory, then builds a new Uploader from the name and bytes and
        /// starts it; the result is reported through the events, and the returned string is always
        /// empty.
        /// </summary>
        public string StartFileUpload(string vFileName)
        {
            string vRetval = string.Empty;

            _Uploader = new Uploader(vFileName, GetByteArrayFromFile(vFileName));
            _Uploader.UploadError += _Uploader_UploadError;
            _Uploader.FileUploadCompleted += _Uploader_FileUploadCompleted;
            _Uploader.StartUpload();

            return vRetval;
        }

        /// <summary>
        /// Returns null for a blank name or a path that does not exist, and the full file contents
        /// otherwise.
        /// </summary>
        private byte[] GetByteArrayFromFile(string vFileName)
        {
            byte[] vRetval = null;
            if (!string.IsNullOrWhiteSpace(vFileName) && File.Exists(vFileName))
                vRetval = File.ReadAllBytes(vFileName);

            return vRetval;
        }

        /// <summary>
        /// The handlers are detached before disposal so the released Uploader no longer calls back
        /// into this object; a second call finds _Uploader null and only clears the fields again.
        /// </summary>
        public void Dispose()
        {
            if (_Uploader != null)
            {
                _Uploader.UploadError -= _Uploader_UploadError;
                _Uploader.FileUploadCompleted -= _Uploader_FileUploadCompleted;
                _Uploader.Dispose();
            }
            _Uploader = null;
            _TableView = null;
            FileName = UploadHandlerLink = null; 
        }
    }
    #region PrintFactory Clas
    public class PrintFactory
    {
        /// <summary>
        /// A name containing a colon is taken as a full path; any other name goes under the user's
        /// Documents folder, so PrintFolder becomes Documents\PrintFolder while D:\Out is used as
        /// given. The folder is created if it is missing.
        /// </summary>
        public static string getLocalFolder(string FolderName)
        {
            string PrintLocation = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + "\\" + FolderName;
            if (FolderName.Contains(":")) PrintLocation = FolderName;
            if (!Directory.Exists(PrintLocation))
            {
                Directory.CreateDirectory(PrintLocation);
            }
            return PrintLocation;
        }

        /// <summary>
        /// Deletes any file with the same name in the target folder, then extracts the zip bytes
        /// into that folder and returns the names reported by ExtractZipFile joined with commas.
        /// </summary>
        public static string WriteFile(byte[] zipStream, string zipFileName, string FolderLoc = "PrintFolder")
        {
            try
            {
                string PrintLocation = getLocalFolder(FolderLoc);

                string outPath = System.IO.Path.Combine(PrintLocation, zipFileName);
                if (File.Exists(System.IO.Path.Combine(PrintLocation, zipFileName)))
                {
                    // The attributes are reset to Normal first because File.Delete throws on a
                    // read-only file.
                    File.SetAttributes(outPath, FileAttributes.Normal);
                    File.Delete(outPath);
                }
                string FullFileName = System.IO.Path.Combine(PrintLocation, zipFileName);
                List<string> UploadedFiles = DeCompressor.ExtractZipFile(new MemoryStream(zipStream), PrintLocation, "");
                return string.Join(",", UploadedFiles);
            }
            catch (Exception e)
            {
                throw e;
            }
        }

        [Flags]
        /// <summary>
        /// Names some screens give PrintData's option numbers (written from their callers: the output
        /// device index 0, 1 and 3 maps to 1 print, 2 save to file, 4 preview as text, as
        /// "OutputIndex + 1" does elsewhere).
        /// </summary>
        public enum ePrintMode
        {
            PrintDirect = 1,
            DosFile = 2,
            DosPreview = 4
        }

        /// <summary>The same option numbers under the names other screens pass without a cast.</summary>
        public enum PrintType
        {
            PrintDialog = 1,
            FileSave = 2,
            DotMatrix = 4
        }

        /// <summary>
        /// Casts the named option to its number and calls the int overload, so enum values and raw
        /// numbers follow the same path.
        /// </summary>
        public static void PrintData(string fileName, byte[] ZipStream, PrintType OptionSelect, System.Windows.Controls.Control control = null, bool ShowPrtMsg = true)
        {
            PrintData(fileName, ZipStream, (int)OptionSelect, control, ShowPrtMsg);
        }

        /// <summary>
        /// Every member is a distinct single bit, so one status value can hold several conditions
        /// at once, each tested with a bitwise AND.
        /// </summary>
        public enum PrinterStatus
        {
            Busy = 0x00000200, // device is busy
            DoorOpen = 0x00400000, // device door is open
            Error = 0x00000002, // device is in an error state
            Initializing = 0x00008000, // device is initializing
            IOActive = 0x00000100, // device is in active i/o state
            ManualFeed = 0x00000020, // manual feed is required to print the document
            NoToner = 0x00040000, // device is out of toner
            NotAvailable = 0x00001000, // device is not available
            Offline = 0x00000080, // device is off-line
            OutOfMemory = 0x00200000, // device is out of memory
            OutputBinFull = 0x00000800, // device's output bin is full
            PagePunt = 0x00080000, // page could not be printed.
            PaperJam = 0x00000008, // paper has jammed
            PaperOut = 0x00000010, // device is out of paper
            PaperProblem = 0x00000040, // device is having paper problems
            Paused = 0x00000001, // device is paused
            PendingDeletion = 0x00000004, // device document is being deleted
            Printing = 0x00000400, // device is printing
            Processing = 0x00004000, // device is processing a document
            TonerLow = 0x00020000, // device is low on toner
            UserIntervention = 0x00100000, // device needs user intevention
            Waiting = 0x00002000, // device is waiting for a print job
            WarmingUp = 0x00010000, // device is warming up
        }

        private static void DirectPrinting(string fileName, byte[] ZipStream, int OptionSelect)
        {
            string sFilename = string.Empty;
            string logFilename = string.Empty;
            string printerName = string.Empty;
            string ServerName = string.Empty;
            int success = 0;
            bool b1 = false;
        }

        /// <summary>
        /// Each option is tested by equality rather than as a flag, so a combined value such as 3
        /// runs no branch at all. Any exception is written to the error log with the method name
        /// and does not reach the caller.
        /// </summary>
        public static void PrintData(string fileName, byte[] ZipStream, int OptionSelect, System.Windows.Controls.Control control = null, bool ShowPrtMsg = true)
        {
            try
            {
                // Null data stops with a message, but an empty array still goes on to the chosen
                // branch.
                if (ZipStream == null)
                {
                    MessageHelper.Show("Data not found for printing");
                    return;
                }
                string sFilename = string.Empty;
                var filePath = "";
                if (OptionSelect == 1)
                {
                    if (ShowPrtMsg == false)
                    {
                        DirectPrinting(fileName, ZipStream, OptionSelect);
                        return;
                    }
                    // Any answer other than Yes skips printing and returns focus to the control
                    // that was passed, if there is one.
                    var msg = MessageHelper.Show("Do you want to print?", "Confirmation Message", MsgBoxBtnType.YesNo);
                    if (ErrorWindow.Result.Yes == msg)
                    {
                        string printerName = string.Empty;
                        string ServerName = string.Empty;
                        string ShareName = string.Empty;
                        bool IsDefaultPrinter = false;

                        #region -- Print Action --
                        // The unzipped text is written to the download folder first so that cmd
                        // can copy it to the printer by its path.
                        filePath = WriteTextFile(ZipStream, fileName);
                        // Asks WMI for the default printer; if the query returns several rows, the
                        // values from the last row are the ones kept.
                        var pd = new System.Management.ManagementObjectSearcher("SELECT * from Win32_Printer Where Default = TRUE");
                        if (pd != null)
                        {
                            foreach (var t in pd.Get())
                            {
                                IsDefaultPrinter = (bool)t.GetPropertyValue("Default");
                                // A missing ServerName or ShareName becomes a single space, which
                                // counts as blank, so a local default printer leaves printerName
                                // empty and PName stays prn, the DOS printer device.
                                ServerName = t.GetPropertyValue("ServerName") == null ? " " : t.GetPropertyValue("ServerName").ToString();
                                ShareName = t.GetPropertyValue("ShareName") == null ? " " : t.GetPropertyValue("ShareName").ToString();

                                if (!string.IsNullOrWhiteSpace(ServerName) && !string.IsNullOrWhiteSpace(ShareName))
                                    printerName = ServerName + "\\" + ShareName;
                            }
                        }
                        string PName = "prn";
                        if (IsDefaultPrinter == true && !string.IsNullOrWhiteSpace(ServerName))
                        {
                            // Normalises the share path for the command: ServerName \\PS1 with
                            // ShareName Lab Printer gives \\PS1\Lab Printer, which becomes
                            // \PS1\Lab Printer, then \\PS1\\Lab Printer, and after the spaces are
                            // removed, \\PS1\\LabPrinter.
                            PName = printerName.Split(',')[0].Replace(@"\\", @"\").Split('/')[0].Replace(@"\", @"\\").Replace(" ", "");
                        }
                        // The command redirects the output of type into PName, sending the file to
                        // the printer as raw text; the command text is also passed to
                        // bllBase.FileWrite under the name printerText before it runs.
                        string test = @"cmd /C ""type """ + filePath + @""" > """ + PName + @"""""";
                        bllBase.FileWrite("printerText", test);
                        try
                        {
                            System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("cmd.exe") { Arguments = test });

                            // Process.Start returns as soon as cmd is launched, so this message is
                            // shown without waiting for the copy to finish.
                            MessageHelper.Show("Data Print Successfully");
                        }
                        catch (Exception ex)
                        {
                            MessageHelper.Show("Printer Not Available or Could be offline /n" + ex.Message);
                        }

                        #endregion
                    }
                    else
                    {
                        if (control != null)
                            control.Focus();
                    }
                }
                #region -- Save File --
                if (OptionSelect == 2)
                {
                    var filesName = string.Empty;
                    var zipFile = string.Empty;
                    var pathToSaveZip = string.Empty;
                    pathToSaveZip = fileName;
                    // The part before the first underscore names the zip, so Sales_01.txt is
                    // offered as Sales.zip; without an underscore every txt in the name becomes
                    // zip, so Sales.txt becomes Sales.zip.
                    if (pathToSaveZip.Contains("_"))
                    {
                        pathToSaveZip = fileName.Split('_')[0] + ((OptionSelect == 2) ? ".zip" : ".txt");
                    }
                    else
                        pathToSaveZip = fileName.Replace("txt", ((OptionSelect == 2) ? "zip" : "txt"));

                    byte[] data3 = ZipStream;

                    filesName = fileName;
                    byte[] data = data3;
                    // to select folder
                    SaveFileDialog dlg = new SaveFileDialog();
                    // The dialog offers only zip files, and the received bytes are written
                    // unchanged, so the saved file is the zip exactly as it arrived.
                    dlg.DefaultExt = "*.zip";
                    dlg.Filter = "All files (*.Zip)|*.Zip";
                    dlg.FileName = pathToSaveZip;
                    dlg.FilterIndex = 1;
                    // display dialog
                    if (dlg.ShowDialog() == true)
                    {
                        // initialize stream to save zip file
                        BinaryWriter writer = new BinaryWriter(dlg.OpenFile());
                        // save zip file
                        writer.Write(data);
                        // close stream
                        writer.Close();
                        MessageHelper.Show("File Saved Successfully", "File Saved", control);
                    }
                }
                #endregion
                // Unzips the text and opens it in Notepad; the file is marked read-only so that
                // the text shown cannot be saved back over it.
                if (OptionSelect == 4)
                {
                    filePath = WriteTextFile(ZipStream, fileName);
                    File.SetAttributes(filePath, FileAttributes.ReadOnly);
                    System.Diagnostics.Process.Start(@"C:\windows\notepad.exe", filePath);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the model as the content of a fixed-size modal window and logs any exception
        /// instead of throwing it.
        /// </summary>
        public static void ShowReportWindow(ReportModel model)
        {
            try
            {
                DevExpress.Xpf.Core.DXWindow window = new DevExpress.Xpf.Core.DXWindow
                                                      {
                                                          VerticalAlignment = VerticalAlignment.Center,
                                                          HorizontalAlignment = HorizontalAlignment.Left,
                                                          Width = 1000,
                                                          Height = 475,
                                                          Content = model,
                                                          Title = "Report Viewer"
                                                      };
                window.ShowDialog();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the report in a modal preview window while a second, non-modal window shows
        /// progress driven by the model's PropertyChanged events.
        /// </summary>
        public static void ShowReportWindow(ReportServicePreviewModel model)
        {
            var documentPreview = new DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            DevExpress.Xpf.Core.DXWindow window = new DevExpress.Xpf.Core.DXWindow
            {
                VerticalAlignment = VerticalAlignment.Center,
                HorizontalAlignment = HorizontalAlignment.Left,
                Content = documentPreview,
                Title = "Report Viewer"
            };

            //New Added for Progress Bar
            MainPage _ProgressBar = new MainPage();
            // The progress window is shown before the report window's ShowDialog, because
            // ShowDialog blocks until the report window closes.
            DevExpress.Xpf.Core.DXWindow mTnkrWnd = new DevExpress.Xpf.Core.DXWindow();
            mTnkrWnd.Content = _ProgressBar;
            mTnkrWnd.HorizontalAlignment = HorizontalAlignment.Left;   
            mTnkrWnd.VerticalAlignment = VerticalAlignment.Top;
            mTnkrWnd.Width = 350;
            mTnkrWnd.Height = 350;
            mTnkrWnd.Title = "Report Progress Bar";
            _ProgressBar.Maximum = 100;
            model.PropertyChanged +=
                (src, e) =>
                {
                    // The progress counts down as the model's progress rises: a ProgressValue of
                    // 30 sets 70 against the maximum of 100. The handler runs on every property
                    // change of the model, not only on progress changes.
                    _ProgressBar.ProgressPercentage = _ProgressBar.Maximum - model.ProgressValue;
                    // Once the model reports 100, the progress window plays its exit and is hidden
                    // rather than closed.
                    if (model.ProgressValue == 100)
                    {
                        _ProgressBar.TruckExit();
                        mTnkrWnd.Hide();
                    }
                };
            mTnkrWnd.Show();
            window.ShowDialog();
        }

        /// <summary>
        /// Opens the model in a new document panel of the MDI group and makes it the active item;
        /// with ImmediatelyRemove, closing the panel removes it from the layout.
        /// </summary>
        public static void PreviewModel(ReportModel model, DevExpress.Xpf.Docking.DockLayoutManager dockManager, DevExpress.Xpf.Docking.DocumentGroup mdiContainer)
        {
            DevExpress.Xpf.Docking.DocumentPanel panel = new DevExpress.Xpf.Docking.DocumentPanel
                                                           {
                                                               ClosingBehavior = DevExpress.Xpf.Docking.ClosingBehavior.ImmediatelyRemove,
                                                               Content = model,
                                                               HorizontalAlignment = HorizontalAlignment.Center,
                                                               VerticalAlignment = VerticalAlignment.Center,
                                                               ShowPinButton = true,
                                                               ShowRestoreButton = true,
                                                               ShowMinimizeButton = true,
                                                               ShowMaximizeButton = false,
                                                               ShowBorder = true
                                                           };
            mdiContainer.Items.Add(panel);
            dockManager.ActiveMDIItem = panel;
        }

        /// <summary>
        /// Unzips the stream as text into the download folder and returns that folder combined with
        /// zipFileName, or an empty string when UnZip returns nothing.
        /// </summary>
        public static string WriteTextFile(byte[] zipStream, string zipFileName, bool UnzipFolder = false)
        {
            try
            {
                string outPath = Helper.getDownloadPath("");
                var tempStream = DeCompressor.UnZip(new clsZipFile { ZipName = zipFileName, ZipStream = zipStream }, false, ".txt", "", UnzipFolder);

                if (tempStream != null)
                    return Path.Combine(outPath, zipFileName);
                else
                    return "";
            }
            catch (Exception e)
            {
                throw e;
            }
        }
    }
    #endregion

    public class ReportPreviewModel1 : DevExpress.Xpf.Printing.ReportServicePreviewModel
    {
        public ReportPreviewModel1()
        {
        }
        public object CallRpt()
        {
            // In two-tier mode the report is created in this process; otherwise a preview model
            // that uses the service client factory is returned instead.
            if (((App)Application.Current).TwoTier)
            {
                // Finds the report assembly among those referenced by this one, and CreateInstance
                // then needs ReportName to be a full type name inside it.
                var reportAssembly = System.Reflection.Assembly.GetExecutingAssembly().GetReferencedAssemblies().FirstOrDefault(x => x.Name == "SolvoRa.Report");
                return System.Reflection.Assembly.Load(reportAssembly).CreateInstance(ReportName);
            }
            else
            {
                // The new preview model gets this model's report name and service client factory,
                // so it asks the same service for the same report.
                return new ReportPreviewModel()
                {
                    ReportName = this.ReportName,
                    ServiceClientFactory = this.ServiceClientFactory
                };
            }
        }
    }
}
