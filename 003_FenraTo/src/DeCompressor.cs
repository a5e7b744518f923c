/*
 * Moves application data between serialized objects and zip archives, and turns service exceptions
 * into messages for the user. The Execute overloads take a downloaded clsZipFile, write its bytes
 * to the download folder, and extract them through the Chilkat zip assembly loaded by reflection.
 * UnZip then reads the extracted file back and deletes both files, and the bytes become an
 * XElement or an object of type T. ExecuteCompressInByte and GetCompressedByteArray go the other
 * way, producing an in-memory zip with one entry. ExtractZipFile uses SharpZipLib instead.
 * ErrorHandle and its helpers map an exception, mostly a WebException cause, to text shown through
 * MessageHelper.
 */
using AppControls;
using Model;
using ProtoBuf;
using Serialization;
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Xml.Linq;
using ICSharpCode.SharpZipLib.Core;
using ICSharpCode.SharpZipLib.Zip;

namespace FenraTo
{
    public class DeCompressor
    {
        /// <summary>
        /// Returns false after showing the exception when one is passed, and also when the name
        /// starts with "01~". In that case the name itself is shown as the message. Otherwise it
        /// extracts the archive as ".xml" and returns the root element. A missing extracted file
        /// gives false.
        /// </summary>
        internal static bool Execute(clsZipFile vZipFile, Exception exception, out XElement vXElement)
        {
            vXElement = null;

            if (exception != null)
            {
                MessageHelper.Show(exception);
                return false;
            }

            // Substring(0, 3) needs a name of at least three characters.
            if (vZipFile.ZipName.Substring(0, 3) == "01~")
            {
                MessageHelper.Show(vZipFile.ZipName);
                return false;
            }

            // With a single argument this binds to the one-parameter UnZipFile overload that
            // returns a StreamReader, not the void overload whose other parameters are optional.
            StreamReader vReader = UnZipFile(vZipFile);
            if (vReader == null)
                return false;
            vXElement = XDocument.Load(vReader).Root;

            return true;
        }

        /// <summary>
        /// Serializes with Serialization.Server and wraps the bytes as the single entry of a
        /// maximum-compression zip archive.
        /// </summary>
        public static byte[] ExecuteCompressInByte<T>(T mData)
        {
            byte[] rt;
            byte[] mData1 = Serialization.Server.Serialize(mData);
            rt = GetCompressedByteArray(mData1);
            return rt;
        }

        /// <summary>
        /// Same checks as the XElement overload, but it reads the extracted ".txt" file and casts
        /// the Serialization.Server result to T. An incompatible T throws an InvalidCastException
        /// here, which is not caught.
        /// </summary>
        internal static bool Execute<T>(clsZipFile vZipFile, Exception exception, out T vData)
        {
            vData = default(T);

            if (exception != null)
            {
                MessageHelper.Show(exception);
                return false;
            }

            if (vZipFile.ZipName.Substring(0, 3) == "01~")
            {
                MessageHelper.Show(vZipFile.ZipName);
                return false;
            }

            byte[] uncompress = UnZip(vZipFile, true, ".txt", "", false);
            if (uncompress == null)
                return false;
            vData = (T)Serialization.Server.Deserialize(uncompress);

            return true;
        }

        /// <summary>
        /// Main deserialization entry. Message controls whether any failure is shown to the user,
        /// and Seriallizetype "Protobuf" selects protobuf-net instead of Serialization.Server.
        /// UserState is used only in the log line. Any exception is caught, logged through
        /// bllBase.FileWrite, and reported as false with vData at its default.
        /// </summary>
        internal static bool Execute<T>(clsZipFile vZipFile, out T vData, bool Message = true, string Seriallizetype = "", string UserState = "")
        {
            try
            {
                vData = default(T);
                if (vZipFile == null)
                {
                    MessageBox.Show("Execute Value is null");
                }

                if (vZipFile.ZipName == null)
                {
                    if (Message) MessageHelper.Show("Details does not exist");
                    return false;
                }

                if (vZipFile.ZipName.Substring(0, 3) == "01~")
                {
                    if (Message) MessageHelper.Show(vZipFile.ZipName);
                    return false;
                }

                byte[] uncompress = UnZip(vZipFile, true, ".txt", "", false);

                if (uncompress == null)
                {
                    if (Message) MessageHelper.Show("Details does not Exist for Criteria Selected by you");
                    return false;
                }

                if (Seriallizetype == "Protobuf")
                {
                    // protobuf-net reads from a stream, so the bytes are copied into a
                    // MemoryStream and rewound to position 0 before reading.
                    MemoryStream ms = new MemoryStream();
                    ms.Write(uncompress, 0, uncompress.Length);
                    ms.Seek(0, SeekOrigin.Begin);
                    vData = Serializer.Deserialize<T>(ms);
                }
                else
                    vData = (T)Serialization.Server.Deserialize(uncompress);

                return true;
            }
            catch (Exception ex)
            {
                try
                {
                    // The logging call is wrapped in its own try so that a logging failure is
                    // shown rather than escaping the outer catch.
                    bllBase.FileWrite("De_Serialize", " User State - " + UserState + " - Zip name " + vZipFile.ZipName);
                }
                catch (Exception eIO)
                {
                    MessageBox.Show(eIO.Message + "  ---   " + eIO.StackTrace);
                }

                if (Message) MessageHelper.Show("Execute Error " + ex.Message, "De-Serialize");
                vData = default(T);
                return false;
            }
        }

        /// <summary>
        /// Deserializes each chunk as a List&lt;T&gt; and concatenates them in input order. For
        /// example, chunks of 100, 0 and 50 items give 150. A chunk that fails adds nothing and the
        /// loop continues, because Execute's bool result is ignored and its out list is then null.
        /// </summary>
        public static List<T> DeSerializeLarge<T>(List<clsZipFile> LargeData, bool Message = true, string Seriallizetype = "")
        {
            List<T> FullList = new List<T>();
            foreach (clsZipFile metaItems in LargeData)
            {
                try
                {
                    List<T> objList = new List<T>();
                    DeCompressor.Execute(metaItems, out objList, Message, Seriallizetype);
                    if (objList != null && objList.Count > 0)
                        FullList.AddRange(objList);
                }
                catch (Exception ex)
                {
                    System.Windows.MessageBox.Show("DeSerializeLarge :-" + ex.Message);
                }
            }
            return FullList;
        }

        /// <summary>
        /// Deserializes bytes that are already uncompressed. Null input returns default(T), and any
        /// exception is shown and also returns default(T).
        /// </summary>
        internal static T Execute<T>(byte[] mResult, string Seriallizetype = "")
        {
            try
            {
                if (mResult != null)
                {
                    if (Seriallizetype == "Protobuf")
                    {
                        MemoryStream ms = new MemoryStream();
                        ms.Write(mResult, 0, mResult.Length);
                        ms.Seek(0, SeekOrigin.Begin);
                        return Serializer.Deserialize<T>(ms);
                    }
                    return (T)Serialization.Server.Deserialize(mResult);
                }
                return default(T);
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
                return default(T);
            }
        }

        /// <summary>
        /// Writes the archive bytes to the download path under the name with Ext replaced by
        /// ".zip", then extracts them. For example, ZipName "data.txt" gives "data.zip", extracted
        /// into the download path, or into a "data" subfolder when UnzipFolder is true. The file is
        /// written whether or not unlocking succeeds, but extraction only runs after a successful
        /// unlock.
        /// </summary>
        public static void UnZipFile(clsZipFile oZipClass, string Ext = ".txt", bool UnzipFolder = false)
        {
            bool success = false;
            string FolderName = "";
            if (UnzipFolder)
                FolderName = Path.GetFileNameWithoutExtension(oZipClass.ZipName);
            string _ChilkatDotNet = "ChilkatDotNet2.dll";
            // The 64-bit build of the assembly is chosen only when both the OS and the process are
            // 64-bit. A 32-bit process on a 64-bit OS still loads the other dll.
            if (Environment.Is64BitOperatingSystem && Environment.Is64BitProcess)
                _ChilkatDotNet = "ChilkatDotNet4.dll";
            string vLibraryPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _ChilkatDotNet);
            if (!File.Exists(vLibraryPath))
                throw new Exception("Chilkat dll does not exist in bin folder");
            Assembly Iv = Assembly.LoadFile(vLibraryPath);
            Type oInstance = Iv.GetType("Chilkat.Zip");
            object cZip = Activator.CreateInstance(oInstance);
            MethodInfo[] methodInfo = cZip.GetType().GetMethods();
            PropertyInfo[] PropertyInfo = cZip.GetType().GetProperties();

            // Members are located by name with Array.Find, which takes the first public member
            // with that name. The results of OpenZip, Unzip and CloseZip are never checked.
            success = (bool)Array.Find<MethodInfo>(methodInfo, item => item.Name == "UnlockComponent").Invoke(cZip, new object[] { "CHILKAT-UNLOCK-CODE-PLACEHOLDER" });
            File.WriteAllBytes(Helper.getDownloadPath("") + oZipClass.ZipName.Replace(Ext, ".zip"), oZipClass.ZipStream);
            if (success)
            {
                Array.Find<PropertyInfo>(PropertyInfo, item => item.Name == "TempDir").SetValue(cZip, AppDomain.CurrentDomain.BaseDirectory, null);
                var MethodName1 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "OpenZip").Invoke(cZip, new object[] { Helper.getDownloadPath("") + oZipClass.ZipName.Replace(Ext, ".zip") });
                var MethodName2 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "Unzip").Invoke(cZip, new object[] { Helper.getDownloadPath(FolderName) });
                var MethodName3 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "CloseZip").Invoke(cZip, new object[] { });
            }
        }

        /// <summary>
        /// For a ".zip" path (case-insensitive), extracts into a sibling folder named after the
        /// file and opens that folder in the shell. For example, "D:\dl\Report.zip" goes to
        /// "D:\dl\Report". Any other path opens its containing folder.
        /// </summary>
        public static void UnZipFileOpen(string FullFileName)
        {
            if (Path.GetExtension(FullFileName).ToLower() == ".zip")
            {
                bool success = false;
                string _ChilkatDotNet = "ChilkatDotNet2.dll";
                if (Environment.Is64BitOperatingSystem && Environment.Is64BitProcess)
                    _ChilkatDotNet = "ChilkatDotNet4.dll";
                string vLibraryPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _ChilkatDotNet);
                if (!File.Exists(vLibraryPath))
                    throw new Exception("Chilkat dll does not exist in bin folder");
                Assembly Iv = Assembly.LoadFile(vLibraryPath);
                Type oInstance = Iv.GetType("Chilkat.Zip");
                object cZip = Activator.CreateInstance(oInstance);
                MethodInfo[] methodInfo = cZip.GetType().GetMethods();
                PropertyInfo[] PropertyInfo = cZip.GetType().GetProperties();

                success = (bool)Array.Find<MethodInfo>(methodInfo, item => item.Name == "UnlockComponent").Invoke(cZip, new object[] { "CHILKAT-UNLOCK-CODE-PLACEHOLDER" });
                if (success)
                {
                    Array.Find<PropertyInfo>(PropertyInfo, item => item.Name == "TempDir").SetValue(cZip, AppDomain.CurrentDomain.BaseDirectory, null);
                    var MethodName1 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "OpenZip").Invoke(cZip, new object[] { FullFileName });
                    var MethodName2 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "Unzip").Invoke(cZip, new object[] { FullFileName.Replace(Path.GetExtension(FullFileName), "") });
                    var MethodName3 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "CloseZip").Invoke(cZip, new object[] { });
                }
                // The existence check and the launch use a lower-cased path, which matches the
                // extracted folder on Windows' case-insensitive file system.
                if (Directory.Exists(FullFileName.ToLower().Replace(".zip", "\\")))
                    System.Diagnostics.Process.Start(FullFileName.ToLower().Replace(".zip", "") + "");
                else
                    MessageHelper.Show("Zip file does not contain any File");
            }
            else
                System.Diagnostics.Process.Start(Path.GetDirectoryName(FullFileName) + "");
        }

        /// <summary>
        /// Extracts the archive, then reads the file named ZipName from bllBase.getDownloadPath(),
        /// or ZipName with ".zip" replaced by ReadFile when ReadFile is given. It returns null when
        /// ZipName was not produced. With Delete, both the written ".zip" and the extracted file
        /// are removed after reading.
        /// </summary>
        public static byte[] UnZip(clsZipFile oZipClass, bool Delete = true, string Ext = ".txt", string ReadFile = "", bool UnzipFolder = false)
        {
            UnZipFile(oZipClass, Ext, UnzipFolder);
            if (File.Exists(bllBase.getDownloadPath() + oZipClass.ZipName))
            {
                byte[] result = File.ReadAllBytes(bllBase.getDownloadPath() + (String.IsNullOrWhiteSpace(ReadFile) ? oZipClass.ZipName : oZipClass.ZipName.Replace(".zip", ReadFile)));
                if (Delete)
                {
                    File.Delete(bllBase.getDownloadPath() + oZipClass.ZipName.Replace(Ext, ".zip"));
                    File.Delete(bllBase.getDownloadPath() + oZipClass.ZipName);
                }
                return result;
            }
            return null;
        }

        /// <summary>
        /// Builds "&lt;download path&gt;&lt;ZipName&gt;.zip" and replaces any existing file. Each
        /// argument that is an existing file is appended with its path. An argument containing "*"
        /// appends every file in its folder under a prefix equal to that folder's last name. Empty
        /// or missing entries are skipped. Returns the full path of the written archive.
        /// </summary>
        public static string createZip(string ZipName, params string[] vFileName)
        {
            string FileFullPath = string.Format("{0}{1}.zip", bllBase.getDownloadPath(), ZipName);
            if (File.Exists(FileFullPath))
            {
                File.Delete(FileFullPath);
            }
            string _ChilkatDotNet = "ChilkatDotNet2.dll";
            if (Environment.Is64BitOperatingSystem && Environment.Is64BitProcess)
                _ChilkatDotNet = "ChilkatDotNet4.dll";
            if (!File.Exists(AppDomain.CurrentDomain.BaseDirectory + _ChilkatDotNet))
                throw new Exception("Chilkat dll does not exist in bin folder");
            Assembly Iv = Assembly.LoadFile(AppDomain.CurrentDomain.BaseDirectory + _ChilkatDotNet);
            Type oInstance = Iv.GetType("Chilkat.Zip");
            object cZip = Activator.CreateInstance(oInstance);
            MethodInfo[] methodInfo = cZip.GetType().GetMethods();
            PropertyInfo[] PropertyInfo = cZip.GetType().GetProperties();
            bool success = (bool)Array.Find<MethodInfo>(methodInfo, item => item.Name == "UnlockComponent").Invoke(cZip, new object[] { "CHILKAT-UNLOCK-CODE-PLACEHOLDER" });
            Array.Find<PropertyInfo>(PropertyInfo, item => item.Name == "TempDir").SetValue(cZip, bllBase.getDownloadPath(), null);
            var MethodName1 = Array.Find<MethodInfo>(methodInfo, item => item.Name == "NewZip").Invoke(cZip, new object[] { FileFullPath });
            foreach (string item in vFileName)
            {
                if (!string.IsNullOrWhiteSpace(item) && (File.Exists(item) || item.Contains("*")))
                {
                    if (item.Contains("*"))
                    {
                        // For "C:\out\img\*.png" the folder is "C:\out\img", so the prefix becomes
                        // "\img" and the files are taken from that folder. The appended pattern is
                        // "*.*" whatever pattern the argument held.
                        var SplitHead = Path.GetDirectoryName(item).Split(new string[] { "\\" }, StringSplitOptions.None);
                        Array.Find<PropertyInfo>(PropertyInfo, item3 => item3.Name == "PathPrefix").SetValue(cZip, @"\" + SplitHead[SplitHead.Length - 1], null);
                        Array.Find<PropertyInfo>(PropertyInfo, item3 => item3.Name == "AppendFromDir").SetValue(cZip, Path.GetDirectoryName(item), null);
                        var cShape1 = Array.Find<MethodInfo>(methodInfo, item3 => item3.Name == "AppendFiles").Invoke(cZip, new object[] { "*.*", false });
                    }
                    else
                    {
                        var MethodName = Array.Find<MethodInfo>(methodInfo, item1 => item1.Name == "AppendFiles").Invoke(cZip, new object[] { item, true });
                    }
                }
            }
            // The archive is written to disk only here, after all entries have been appended.
            var MethodName11 = Array.Find<MethodInfo>(methodInfo, item1 => item1.Name == "WriteZipAndClose").Invoke(cZip, new object[] { });
            return FileFullPath;
        }

        /// <summary>
        /// Wraps raw archive bytes in a clsZipFile and extracts them with the ".xml" extension.
        /// </summary>
        public static Stream getStreamResource(byte[] ZipStream, string lcFileName)
        {
            return UnzipStreamData(new clsZipFile { ZipName = lcFileName, ZipStream = ZipStream }, ".xml");
        }

        /// <summary>
        /// Returns an open read stream on the extracted file, or null if it was not produced. The
        /// file is not deleted, and the caller must dispose the stream.
        /// </summary>
        public static Stream UnzipStreamData(clsZipFile oZipClass, string Ext)
        {
            UnZipFile(oZipClass, Ext, false);
            if (File.Exists(bllBase.getDownloadPath() + oZipClass.ZipName))
                return File.OpenRead(bllBase.getDownloadPath() + oZipClass.ZipName);
            return null;
        }

        /// <summary>
        /// Extracts as ".xml" and returns the bytes through a MemoryStream copy. The content equals
        /// what UnZip returned, or null on failure.
        /// </summary>
        public static byte[] UnZipData(clsZipFile oZipClass)
        {
            byte[] unzipped = UnZip(oZipClass, true, ".xml");
            if (unzipped == null)
                return null;
            MemoryStream ms = new MemoryStream(unzipped);
            StreamReader reader = new StreamReader(ms);
            byte[] oBytes = null;
            using (var inStream = new MemoryStream())
            {
                reader.BaseStream.CopyTo(inStream);
                oBytes = inStream.ToArray();
            }
            return oBytes;
        }
        public static StreamReader UnZipFile(clsZipFile oZipClass)
        {
            byte[] unzipped = UnZip(oZipClass, true, ".xml");
            if (unzipped == null)
                return null;
            MemoryStream ms = new MemoryStream(unzipped);
            return new StreamReader(ms);
        }

        /// <summary>
        /// A message containing the uppercase marker text gets a fixed connection/size hint. Any
        /// other message goes through getInnerExc.
        /// </summary>
        private static string ServiceError(Exception exception)
        {
            string stringLowUp = exception.Message.ToString().ToUpper();
            if (stringLowUp.Contains("HTTPWEBREQUEST_WEBEXCEPTION_REMOTESERVER"))
                return "Please check the connection Or Data is huge";
            else
                return getInnerExc(exception);
        }

        /// <summary>
        /// Only a WebException inner exception changes the text. A listed status maps to a short
        /// phrase with an "IIS Connection Error :- " prefix, for example Timeout gives "IIS
        /// Connection Error :- Connection Timeout". An unlisted status gets the same prefix on the
        /// outer message. Any other exception returns its own message.
        /// </summary>
        private static string getInnerExc(Exception intEx)
        {
            string _Message = intEx.Message;
            if (intEx.InnerException as WebException != null)
            {
                switch ((intEx.InnerException as WebException).Status)
                {
                    case WebExceptionStatus.CacheEntryNotFound: _Message = "Cache Entry Not found"; break;

                    case WebExceptionStatus.ConnectFailure: _Message = "Connection Failure"; break;

                    case WebExceptionStatus.ConnectionClosed: _Message = "Connection Closed"; break;

                    case WebExceptionStatus.KeepAliveFailure: _Message = "Connection Keep Alive Failure"; break;

                    case WebExceptionStatus.MessageLengthLimitExceeded: _Message = "Message Lenght Limit Exceeded"; break;

                    case WebExceptionStatus.NameResolutionFailure: _Message = "Name Resolution Failure"; break;

                    case WebExceptionStatus.Pending: _Message = "Connection Pending"; break;

                    case WebExceptionStatus.PipelineFailure: _Message = "Pipe Line Failure"; break;

                    case WebExceptionStatus.ProtocolError: _Message = "Protocol Error"; break;

                    case WebExceptionStatus.ProxyNameResolutionFailure: _Message = "Proxy name resolution Failure"; break;

                    case WebExceptionStatus.ReceiveFailure: _Message = "Data Receive Failure"; break;

                    case WebExceptionStatus.RequestCanceled: _Message = "Request Canceled"; break;

                    case WebExceptionStatus.RequestProhibitedByCachePolicy: _Message = "Request Prohibited by cache Policy"; break;

                    case WebExceptionStatus.RequestProhibitedByProxy: _Message = "Request Prohibited by Proxy"; break;

                    case WebExceptionStatus.SecureChannelFailure: _Message = "Secure Channel Failure"; break;

                    case WebExceptionStatus.SendFailure: _Message = "Send Failure"; break;

                    case WebExceptionStatus.ServerProtocolViolation: _Message = "Server Protocol Violation"; break;

                    case WebExceptionStatus.Timeout: _Message = "Connection Timeout"; break;

                    case WebExceptionStatus.TrustFailure: _Message = "Connection Trust Failure"; break;

                    case WebExceptionStatus.UnknownError: _Message = "Connection Unknown Error"; break;
                }
                if (!string.IsNullOrWhiteSpace(_Message))
                    _Message = "IIS Connection Error :- " + _Message;
                else
                    _Message = intEx.Message;
            }
            return _Message;
        }

        /// <summary>
        /// Returns true only when there is no exception. Otherwise it returns false, and it first
        /// shows the mapped text unless that text contains ExcludeMsg (case-insensitive). A control
        /// takes precedence over a header for display, and with neither, "Service Message" is the
        /// title.
        /// </summary>
        internal static bool ErrorHandle(Exception exception, String Header = "", Control _control = null, string ExcludeMsg = "")
        {
            if (exception != null)
            {
                string ServiceErrors = ServiceError(exception);
                if (!String.IsNullOrWhiteSpace(ExcludeMsg) && ServiceErrors.ToLower().Contains(ExcludeMsg.ToLower()))
                    return false;
                else if (_control != null)
                {
                    MessageHelper.Show(ServiceErrors, Header, _control);
                    return false;
                }
                else if (Header != "")
                {
                    MessageHelper.Show(ServiceErrors, Header);
                    return false;
                }
                else
                {
                    MessageHelper.Show(ServiceErrors, "Service Message");
                    return false;
                }

            }

            return true;
        }

        /// <summary>
        /// Returns the exception's message, or an empty string when there is none.
        /// </summary>
        internal static string ErrorHandleMessage(Exception exception)
        {
            if (exception != null)
            {
                return exception.Message;
            }
            return "";
        }

        #region Stream Compress and DeCompress
        /// <summary>
        /// Produces GZip-compressed output of the input bytes.
        /// </summary>
        public static byte[] GunZipByte(byte[] byteArray)
        {
            byte[] result;
            using (MemoryStream msMemoryStream = new MemoryStream())
            {
                using (GZipStream GZS = new GZipStream(msMemoryStream, CompressionMode.Compress))
                {
                    using (MemoryStream input = new MemoryStream(byteArray))
                    {
                        input.CopyTo(GZS);
                    }
                }
                // ToArray runs after the GZipStream is disposed, because disposal writes the
                // remaining compressed data and the GZip footer. Reading earlier would give
                // truncated output.
                result = msMemoryStream.ToArray();
            }
            return result;
        }

        /// <summary>
        /// Returns a zip archive holding the content as one entry with a fixed name, at level 9,
        /// the highest SharpZipLib level.
        /// </summary>
        public static byte[] GetCompressedByteArray(byte[] content)
        {
            byte[] result;
            using (MemoryStream outStream = new MemoryStream())
            {
                using (ZipOutputStream zipOutStream = new ZipOutputStream(outStream))
                {
                    zipOutStream.SetLevel(9);
                    byte[] byteInput;
                    using (MemoryStream inStream = new MemoryStream(content))
                    {
                        byteInput = new byte[inStream.Length];

                        inStream.Read(byteInput, 0, byteInput.Length);
                    }
                    ZipEntry newEntry = new ZipEntry("C://test.xml");
                    zipOutStream.PutNextEntry(newEntry);
                    zipOutStream.Write(byteInput, 0, byteInput.Length);

                    // Finish writes the central directory. Without it the bytes would not form a
                    // readable archive.
                    zipOutStream.Finish();
                }
                result = outStream.ToArray();
                return result;
            }
        }

        /// <summary>
        /// Extracts every file entry of a zip stream under locDir, applying the password when one
        /// is given. It returns the paths written in entry order. An empty locDir resolves against
        /// the current directory. Any failure is rethrown after the finally block closes the
        /// archive.
        /// </summary>
        public static List<string> ExtractZipFile(Stream zipDataStream, string locDir, string _Password = "")
        {
            ICSharpCode.SharpZipLib.Zip.ZipFile zipfile = null;
            try
            {
                zipfile = new ICSharpCode.SharpZipLib.Zip.ZipFile(zipDataStream);
                string folder = locDir;
                // The base gets a trailing separator so that the prefix test below matches only
                // this folder. For example, "C:\tmp\" does not match "C:\tmp2\x".
                string baseFullPath = Path.GetFullPath(String.IsNullOrEmpty(folder) ? "." : folder);
                if (!baseFullPath.EndsWith(Path.DirectorySeparatorChar.ToString()))
                    baseFullPath += Path.DirectorySeparatorChar;
                List<string> unzipFileFullPath = new List<string>();
                if (!String.IsNullOrWhiteSpace(_Password))
                    zipfile.Password = _Password;
                foreach (ICSharpCode.SharpZipLib.Zip.ZipEntry zipEntry in zipfile)
                {
                    if (!zipEntry.IsFile)
                    {
                        // Ignore directories
                        continue;
                    }
                    String entryFileName = zipEntry.Name;

                    String fullZipToPath = System.IO.Path.Combine(folder, entryFileName);
                    if (!Path.GetFullPath(String.IsNullOrEmpty(fullZipToPath) ? "." : fullZipToPath).StartsWith(baseFullPath, StringComparison.OrdinalIgnoreCase))
                    {
                        // Skip entries that would be written outside the target folder
                        continue;
                    }

                    byte[] buffer = new byte[4096];
                    Stream zipStream = zipfile.GetInputStream(zipEntry);
                    // The path is recorded before the file is created, so a failed write still
                    // leaves it in the list, although that list is lost when the exception
                    // propagates.
                    unzipFileFullPath.Add(fullZipToPath);
                    string directoryName = Path.GetDirectoryName(fullZipToPath);

                    if (directoryName.Length > 0)
                        Directory.CreateDirectory(directoryName);

                    // The "using" will close the stream even if an exception occurs.
                    using (FileStream streamWriter = File.Create(fullZipToPath))
                    {
                        StreamUtils.Copy(zipStream, streamWriter, buffer);
                    }
                }
                return unzipFileFullPath;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (zipfile != null)
                {
                    // Setting this means the caller's zipDataStream is closed when the method ends
                    // and cannot be reused.
                    zipfile.IsStreamOwner = true; // Makes close also shut the underlying stream
                    zipfile.Close(); // Ensure we release resources
                }
            }
        }
        #endregion
    }
}
