/*
 * Checks, reports and requests a software licence whose state is kept in the Oracle table
 * fm_ld_datainfo and in an encrypted XML document stored with it. CheckLicence and GetLicDetails
 * read that table, decrypt the stored content with Decrypt, and read values from named XML nodes;
 * RequestLic reads the same table, builds a request XML, encrypts it with Encrypt and writes it to
 * a file. Encrypt and Decrypt form a pair: Encrypt appends six characters before encrypting and
 * Decrypt drops the last six bytes after decrypting, so only text from Encrypt comes back whole.
 */
using System;
using System.IO;
using System.Data;
using System.Text;
using System.Xml;
using System.Security.Cryptography;
namespace LDLicence
{

    public class ApexClass
    {
        public ApexClass()
        {

        }
        /// <summary>
        /// Returns true for a usable licence and false otherwise, and always leaves a user-facing
        /// message in errorMess. Any exception in the checks below is caught, so callers only ever
        /// see false plus a message.
        /// </summary>
        public bool CheckLicence(string username, string password, string datastring, ref string errorMess)
        {


            string strquery = string.Empty;
            string sqlCommand = string.Empty;

            try
            {
                errorMess = string.Empty;
                DataTable dt = new DataTable();

                sqlCommand = "select responselic from fm_ld_datainfo where companycode='1'";


                // The arguments map as they stand: username becomes the Data Source, password the
                // User ID and datastring the Password.
                strquery = "Data Source=" + username + ";User ID=" + password + ";Password=" + datastring + ";USE_WEAK_PASSWORD=YES";
                dynamic adapter = AP_Oracle.OraDataAdapter(sqlCommand, strquery);
                adapter.Fill(dt);
                // An empty table means no licence has ever been stored, so the check stops before
                // any row is indexed.
                if (dt.Rows.Count == 0)
                {
                    errorMess = "No Licence";
                    return false;
                }
                // An end date on or before 1999-01-01 is treated as a special case that succeeds
                // at once with a fixed contact message and skips every XML check.
                if (Convert.ToDateTime(dt.Rows[0]["ENDDATE"]) <= Convert.ToDateTime("1999-01-01"))
                {
                    errorMess = "Sample Vendor Co, Email:- support@vendor.example MobileNo:- 0000000000";
                    return true;
                }
                else
                {

                    // This second query returns rows only when the record is at most 15 days past
                    // valid_uptodate and holds both the latest valid_uptodate and the latest
                    // lastused_date in the table.
                    sqlCommand = "select upload_apex_file,upload_apex_file_size,file_content,lastused_date,no_ofdays_extended,extended_date from fm_ld_datainfo where companycode='1' ";
                    sqlCommand = sqlCommand + "and valid_uptodate>sysdate-15 and valid_uptodate>=(select max(valid_uptodate) from fm_ld_datainfo) and lastused_date>=(select max(lastused_date) from FM_LD_DATAINFO)";

                    DataTable ds = new DataTable();
                    adapter = AP_Oracle.OraDataAdapter(sqlCommand, strquery);
                    adapter.Fill(ds);
                    // The stored bytes are read as UTF-8 Base64 text and decrypted into the
                    // licence XML. If decryption fails it returns an empty string, which makes
                    // Load throw, and the catch turns that into false.
                    string xmlContent = Decrypt(Encoding.UTF8.GetString((Byte[])(dt.Rows[0]["file_content"])), "[LICENCE-KEY]");
                    System.Xml.XmlDocument xmlDoc = new System.Xml.XmlDocument();
                    xmlDoc.Load(new StringReader(xmlContent));

                    // A matching stored file name lets the check go on; any mismatch ends it with
                    // false.
                    if (ds.Rows[0]["upload_apex_file"].ToString() == xmlDoc.SelectSingleNode("O9EoDfBJV8yNPzcCo4Bl3bobL48e").InnerText)
                    {
                    }
                    else
                    {
                        errorMess = "Invalid Apex already Exists For 15 Days Till Now " + Environment.NewLine + ds.Rows[0]["upload_apex_file"].ToString() + Environment.NewLine + xmlDoc.SelectSingleNode("O9EoDfBJV8yNPzcCo4Bl3bobL48e").InnerText;

                        return false;
                    }

                    // The size is compared only when the XML holds that node, so a licence without
                    // it skips this check.
                    if (xmlDoc.SelectSingleNode("weAFOz9Y7JV2XdNrdKLfaGptK") != null && ds.Rows[0]["upload_apex_file_size"].ToString() != xmlDoc.SelectSingleNode("weAFOz9Y7JV2XdNrdKLfaGptK").InnerText)
                    {
                        errorMess = "Invalid Apex already Exists For 15 Days Till Now " + Environment.NewLine + ds.Rows[0]["upload_apex_file"].ToString() + Environment.NewLine + xmlDoc.SelectSingleNode("O9EoDfBJV8yNPzcCo4Bl3bobL48e").InnerText;

                        return false;

                    }


                    // Blank text counts as zero extra days. For example, a node date D with 10
                    // extended days fails here whenever ENDDATE is later than D plus 10 days.
                    int extendeddays = string.IsNullOrWhiteSpace(xmlDoc.SelectSingleNode("wuYTZ0X7U9xsb59").InnerText) ? 0 : Convert.ToInt32(xmlDoc.SelectSingleNode("wuYTZ0X7U9xsb59").InnerText);
                    if (Convert.ToDateTime(xmlDoc.SelectSingleNode("OLLelNZZ5EcjqFrjPJRwjjV").InnerText).AddDays(extendeddays) < Convert.ToDateTime(dt.Rows[0]["ENDDATE"]))
                    {
                        errorMess = "Invalid Apex More Days Extended";
                        return false;
                    }

                    // These two messages are set in order, so the later one wins: any ENDDATE
                    // after D is also after D minus 15 days, so when the second test holds, its
                    // message replaces the "Max Use date" text.
                    if (Convert.ToDateTime(xmlDoc.SelectSingleNode("OLLelNZZ5EcjqFrjPJRwjjV").InnerText).AddDays(-15) < Convert.ToDateTime(dt.Rows[0]["ENDDATE"]))
                    {
                        errorMess = "Max Use date " + xmlDoc.SelectSingleNode("OLLelNZZ5EcjqFrjPJRwjjV").InnerText;
                    }
                    if (Convert.ToDateTime(xmlDoc.SelectSingleNode("OLLelNZZ5EcjqFrjPJRwjjV").InnerText) < Convert.ToDateTime(dt.Rows[0]["ENDDATE"]))
                    {
                        // Here the extended-days text is parsed without the blank check, so blank
                        // text throws and ends in the catch.
                        errorMess = "Licence Valid Upto " + (Convert.ToDateTime(xmlDoc.SelectSingleNode("OLLelNZZ5EcjqFrjPJRwjjV").InnerText).AddDays(Convert.ToInt32(xmlDoc.SelectSingleNode("wuYTZ0X7U9xsb59").InnerText)));
                    }

                    // The licence holder name from the XML is put in front of whatever message the
                    // date checks left, possibly an empty one.
                    errorMess = "Valid Login For : " + xmlDoc.SelectSingleNode("FfH6IoMj4l51CHt7ZTJ9eA").InnerText + " " + errorMess;
                    return true;
                }
            }

            catch (Exception ex)
            {
                errorMess = "Error in Connect To Apex Database " + ex.Message;
                // Each failure appends its message, stack trace and the last SQL text to
                // tryqueryerror.txt in the application base directory.
                File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory + "tryqueryerror.txt", ex.Message + " " + ex.StackTrace + "\t" + sqlCommand + Environment.NewLine);
                return false;
            }
        }

        /// <summary>
        /// Builds and saves an encrypted licence request, and returns "SUCCESS~ " followed by a
        /// message about where the file went. There is no try/catch, so an empty result set or a
        /// database error surfaces as an exception to the caller.
        /// </summary>
        public string RequestLic(string username, string password, string datastring, ref string errorMess)
        {
            string sqlCommand = string.Empty;
            sqlCommand = "select upload_apex_file,upload_apex_file_size,file_content,lastused_date,no_ofdays_extended,extended_date from fm_ld_datainfo where companycode='1' ";
            sqlCommand = sqlCommand + "and valid_uptodate>sysdate-15 and valid_uptodate>=(select max(valid_uptodate) from fm_ld_datainfo) and lastused_date>=(select max(lastused_date) from FM_LD_DATAINFO)";

            DataTable dt = new DataTable();
            string strquery = "Data Source=" + username + ";User ID=" + password + ";Password=" + datastring + ";USE_WEAK_PASSWORD=YES";
            dynamic adapter = AP_Oracle.OraDataAdapter(sqlCommand, strquery);
            adapter.Fill(dt);

            // The XML is written into this builder, so its text is only complete after Close
            // flushes the writer.
            var stringWriter = new StringBuilder();
            var xmlWriter = XmlWriter.Create(stringWriter, new XmlWriterSettings { });

            xmlWriter.WriteStartDocument();
            xmlWriter.WriteStartElement("xmlroot");
            xmlWriter.WriteStartElement("reqinfo");
            xmlWriter.WriteElementString("upload_apex_file", dt.Rows[0]["upload_apex_file"].ToString());
            xmlWriter.WriteElementString("licenceno", dt.Rows[0]["licenceno"].ToString());
            xmlWriter.WriteElementString("lastused_date", dt.Rows[0]["lastused_date"].ToString());
            xmlWriter.WriteElementString("upload_apex_file_size", dt.Rows[0]["upload_apex_file_size"].ToString());
            // The request time comes from the local clock in the current culture's default format.
            xmlWriter.WriteElementString("reqDate", DateTime.Now.ToString());

            xmlWriter.WriteEndElement();
            xmlWriter.WriteEndElement();

            xmlWriter.WriteEndDocument();
            xmlWriter.Close();

            string api_data = string.Empty;
            // An encryption failure yields an empty string, which is still written to the file.
            api_data = Encrypt(stringWriter.ToString());

            if (!System.IO.Directory.Exists(System.AppDomain.CurrentDomain.BaseDirectory + "REQUESTFOLDER"))
            {
                System.IO.DirectoryInfo di = System.IO.Directory.CreateDirectory(System.AppDomain.CurrentDomain.BaseDirectory + "REQUESTFOLDER");
            }

            System.IO.StreamWriter SW;
            // The file name is made from the trimmed licence number and uploaded file name, and
            // StreamWriter replaces any earlier file with the same name.
            SW = new System.IO.StreamWriter(string.Format("{0}\\" + "REQUESTFOLDER" + "\\reqeustlic_{1}_{2}.txt", AppDomain.CurrentDomain.BaseDirectory, dt.Rows[0]["licenceno"].ToString().Trim(), dt.Rows[0]["upload_apex_file"].ToString().Trim()));
            SW.WriteLine(api_data);
            SW.Close();

            string base64data = string.Empty;


            base64data = "The New Licence Request file Generated In Path :- " + dt.Rows[0]["licenceno"].ToString().Trim() + " " + dt.Rows[0]["upload_apex_file"].ToString().Trim() + ".txt" + ": " + AppDomain.CurrentDomain.BaseDirectory + "REQUESTFOLDER";


            return "SUCCESS~ " + base64data;
        }


        /// <summary>
        /// Returns "No Licence" when no row exists; otherwise returns the licence name, date and
        /// extended days joined with "&lt;br&gt;" for HTML display. Exceptions are not caught here.
        /// </summary>
        public string GetLicDetails(string username, string password, string datastring)
        {
            string retMessage = string.Empty;
            string sqlCommand = string.Empty;
            sqlCommand = "select responselic from fm_ld_datainfo where companycode='1'";
            DataTable dt = new DataTable();

            string strquery = "Data Source=" + username + ";User ID=" + password + ";Password=" + datastring + ";USE_WEAK_PASSWORD=YES";
            dynamic adapter = AP_Oracle.OraDataAdapter(sqlCommand, strquery);
            adapter.Fill(dt);
            if (dt.Rows.Count == 0)
            {
                retMessage = "No Licence";
                return retMessage;
            }

            sqlCommand = "select maxupdated_path,maxupdated_date,maxupdated_count from fm_ld_datainfo where companycode='1'";
            sqlCommand = sqlCommand + "and valid_uptodate>sysdate-15 and valid_uptodate>=(select max(valid_uptodate) from fm_ld_datainfo) and lastused_date>=(select max(lastused_date) from FM_LD_DATAINFO)";

            DataTable ds = new DataTable();
            adapter = AP_Oracle.OraDataAdapter(sqlCommand, strquery);
            adapter.Fill(ds);

            // The same decryption as in CheckLicence; an empty result makes Load throw, and that
            // reaches the caller.
            string xmlContent = Decrypt(Encoding.UTF8.GetString((Byte[])(dt.Rows[0]["file_content"])), "[LICENCE-KEY]");
            System.Xml.XmlDocument xmlDoc = new System.Xml.XmlDocument();
            xmlDoc.Load(new StringReader(xmlContent));

            retMessage = "Valid Login For : " + xmlDoc.SelectSingleNode("O9EoDfBJV8yNPzcCo4Bl3bobL48e").InnerText + "<br>" + xmlDoc.SelectSingleNode("OLLelNZZ5EcjqFrjPJRwjjV").InnerText + "<br>" + xmlDoc.SelectSingleNode("wuYTZ0X7U9xsb59").InnerText;

            return retMessage;
        }

        /// <summary>
        /// Encrypts UTF-8 text with TripleDES in ECB mode and returns Base64, or an empty string on
        /// any error. The key is the 16-byte MD5 hash of the passphrase, which TripleDES takes as a
        /// two-part key. For example, "abc" plus six tick digits is 9 bytes, PKCS7 pads that to 16
        /// bytes, and Base64 of 16 bytes is 24 characters.
        /// </summary>
        internal string Encrypt(string plainText)
        {

            try
            {
                // The first six digits of the current tick count are appended, so encrypting the
                // same text at different times can give different output; Decrypt strips them
                // again.
                byte[] plainBytes = Encoding.UTF8.GetBytes(string.Format("{0}{1}", plainText, DateTime.Now.Ticks.ToString().Substring(0, 6)));
                string passphrase = string.Format("[PASSPHRASE-PREFIX]{0}[PASSPHRASE-SUFFIX]", "[LICENCE-KEY]");
                MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
                byte[] keyBytes = md5.ComputeHash(Encoding.UTF8.GetBytes(passphrase));
                md5.Clear();

                TripleDESCryptoServiceProvider tripleDes = new TripleDESCryptoServiceProvider
                {
                    Key = keyBytes,
                    Mode = CipherMode.ECB,
                    Padding = PaddingMode.PKCS7
                };
                ICryptoTransform encryptor = tripleDes.CreateEncryptor();
                byte[] resultBytes = encryptor.TransformFinalBlock(plainBytes, 0, plainBytes.Length);
                return Convert.ToBase64String(resultBytes, 0, resultBytes.Length);
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }
        /// <summary>
        /// Reverses Encrypt when given the same key: Base64 decode, TripleDES decrypt, then drop
        /// the last six bytes. Bad Base64, a wrong key, bad padding or output shorter than six
        /// bytes all return an empty string.
        /// </summary>
        internal string Decrypt(string cipherText, string key)
        {
            try
            {
                byte[] cipherBytes = Convert.FromBase64String(cipherText);
                string passphrase = string.Format("[PASSPHRASE-PREFIX]{0}[PASSPHRASE-SUFFIX]", key);
                MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();
                byte[] keyBytes = md5.ComputeHash(Encoding.UTF8.GetBytes(passphrase));
                md5.Clear();

                TripleDESCryptoServiceProvider tripleDes = new TripleDESCryptoServiceProvider
                {
                    Key = keyBytes,
                    Mode = CipherMode.ECB,
                    Padding = PaddingMode.PKCS7
                };
                ICryptoTransform decryptor = tripleDes.CreateDecryptor();
                byte[] resultBytes = decryptor.TransformFinalBlock(cipherBytes, 0, cipherBytes.Length);
                // Cutting by bytes assumes the six appended characters were single-byte digits,
                // which holds for text made by Encrypt.
                return Encoding.UTF8.GetString(resultBytes, 0, resultBytes.Length - 6);
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }
    }
}
