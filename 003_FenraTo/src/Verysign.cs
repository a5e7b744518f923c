/*
 * Extracts the files from a zip payload into a zipfiles folder under the user's Documents
 * directory and writes a detached signature file beside each one. The user picks one certificate
 * from the current user's personal store, and its simple name is passed to every signing call.
 * Signing goes through a Chilkat assembly loaded by reflection, so its types and methods are
 * looked up by name at run time. A message then lists the extracted files and says whether every
 * signature succeeded.
 */
using System;
using System.IO;
using Model;
using DevExpress.Xpf.Printing;
using FenraTo;
using AppControls;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;
using System.Reflection;

namespace FenraTo
{
    public class Verysign
    {
        public Verysign()
        {
        }
        public void VerysignFiles(clsZipFile _clsZipFile)
        {
            // SpecialFolder.Personal resolves to the user's Documents folder.
            string FilePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\zipfiles";
            bllBase.FolderCreater(FilePath);
            List<string> FileList = DeCompressor.ExtractZipFile(new MemoryStream(_clsZipFile.ZipStream), FilePath, "");
            string Number = string.Empty;
            string Issuer = string.Empty;
            // If extraction returns null or an empty list, no certificate is asked for and no
            // message is shown.
            if (FileList != null && FileList.Count > 0)
            {
                // The certificate dialog appears once, and the chosen name is reused for every
                // file.
                string certName = new Verysign().GetCertificateName();
                DateTime dtTime;
                string fileNames = string.Empty;
                bool allSigned = true;
                // A false result does not stop the loop, so every file is attempted and allSigned
                // records any failure. An exception from signing still aborts the whole loop.
                foreach (string file in FileList)
                {
                    // The list keeps a trailing comma, e.g. "a.xml,b.xml,".
                    fileNames = fileNames + file + ",";
                    bool s = new Verysign().DoDetachedSignature(file, certName, ref Number, out Issuer, out dtTime);
                    allSigned = allSigned && s;
                }
                MessageHelper.Show(allSigned ? "Files are Saved on Following path " + fileNames : "Signature could not be created for one or more files " + fileNames);
            }
        }

        private string GetCertificateName()
        {
            string certName = string.Empty;
            X509Store store = new X509Store(StoreName.My, StoreLocation.CurrentUser);
            store.Open(OpenFlags.ReadOnly);
            X509Certificate2 cert = null;
            try
            {
                // If the dialog is cancelled, the returned collection is empty and indexing [0]
                // throws. That case is reported as no certificate selected.
                cert = X509Certificate2UI.SelectFromCollection(store.Certificates, "Select Certificate", "Select a certificate from the following list to get information on that certificate", X509SelectionFlag.SingleSelection)[0];
                certName = cert.GetNameInfo(X509NameType.SimpleName, false);
            }
            catch (Exception)
            {
                throw new Exception("User not selected any certificate");
            }
            return certName;
        }

        private bool DoDetachedSignature(string loFileName, string lcLoadByCommonName, ref string pSerialNumber, out string Issuer, out DateTime SignTime)
        {
            bool success = false;
            // The ChilkatDotNet2 name is used unless both the operating system and the process are
            // 64-bit.
            string dllChilkat = "ChilkatDotNet2.dll";
            if (Environment.Is64BitOperatingSystem && Environment.Is64BitProcess)
                dllChilkat = "ChilkatDotNet4.dll";
            string dllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, dllChilkat);
            if (!File.Exists(dllPath)) throw new Exception("Chilkat dll does not exist in bin folder");
            var assembly = Assembly.LoadFile(dllPath);
            var crypt = Activator.CreateInstance(assembly.GetType("Chilkat.Crypt2"));
            var obj = crypt.GetType().GetMethods();
            PropertyInfo[] properties = crypt.GetType().GetProperties();
            MethodInfo unlockMethodInfo = Array.Find(obj, item => item.Name == "UnlockComponent");
            // The crypt object must be unlocked before any other call on it, and a false result
            // aborts with an exception.
            success = (bool)unlockMethodInfo.Invoke(crypt, new object[] { "YOUR_CHILKAT_UNLOCK_CODE" });
            if (!success) throw new Exception("Chilkat dll Unlock issue");

            var bobsCert = Activator.CreateInstance(assembly.GetType("Chilkat.Cert"));
            var objcert = bobsCert.GetType().GetMethods();
            PropertyInfo[] propertiescert = bobsCert.GetType().GetProperties();
            //Csp
            var csp = Activator.CreateInstance(assembly.GetType("Chilkat.Csp"));
            var objCsp = csp.GetType().GetMethods();
            PropertyInfo[] propertiesCsp = csp.GetType().GetProperties();

            bool success2 = false;
            Issuer = string.Empty;
            SignTime = DateTime.Now;
            try
            {
                SignTime = DateTime.Now;
                // Loads the certificate by the common name picked in GetCertificateName.
                if (!(bool)Array.Find(objcert, item => item.Name == "LoadByCommonName").Invoke(bobsCert, new object[] { lcLoadByCommonName }))
                    throw new Exception("Certificate is no loaded properly");

                // The provider and SHA-1 hash are set on the Csp first, then the Csp and the
                // certificate are attached to the crypt object before signing.
                Array.Find(objCsp, item => item.Name == "SetProviderMicrosoftEnhanced").Invoke(csp, new object[0]);
                Array.Find(objCsp, item => item.Name == "SetHashAlgorithm").Invoke(csp, new object[] { "sha-1" });
                Array.Find(obj, item => item.Name == "SetSigningCert").Invoke(crypt, new object[] { bobsCert });
                Array.Find(obj, item => item.Name == "SetCSP").Invoke(crypt, new object[] { csp });
                // Replaces the last three characters with "sig", e.g. "report.xml" becomes
                // "report.sig", while "a.json" becomes "a.jsig".
                string outSigFilePath = loFileName.Substring(0, loFileName.Length - 3) + "sig";
                success = (bool)Array.Find(obj, item => item.Name == "CreateDetachedSignature").Invoke(crypt, new object[] { loFileName, outSigFilePath });
                if (!success)
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                // Rethrows with only the message, so the original exception type and stack trace
                // are not kept.
                throw new Exception(ex.Message);
            }
            finally
            {

            }
        }
    }
}
