/*
 * Builds a DevExpress window that, while being constructed, posts the bytes of a local XML file to
 * an HTTPS endpoint and reads the reply as UTF-8 text. The certificate callback and the TLS 1.2
 * setting are applied to ServicePointManager, so they are shared by the whole process. The click
 * and check handlers all have empty bodies.
 */
using System;
using System.Windows;

using System.Windows.Media.Effects;
using System.Windows.Media.Animation;

using System.Net;
using System.IO;
using System.Text;

using System.Windows.Controls;
using Microsoft.Win32;

namespace AppControls
{
    public partial class Window1 : DevExpress.Xpf.Core.DXWindow
    {

        #region WebService
        /// <summary>
        /// Passes the server certificate only when the SSL policy check found no errors, so a name
        /// mismatch or an untrusted chain returns false and the request fails with a WebException.
        /// </summary>
        public bool AcceptAllCertifications(object sender, System.Security.Cryptography.X509Certificates.X509Certificate certification, System.Security.Cryptography.X509Certificates.X509Chain chain, System.Net.Security.SslPolicyErrors sslPolicyErrors)
        {
            return sslPolicyErrors == System.Net.Security.SslPolicyErrors.None;
        }

        #endregion

        public Window1()
        {
            InitializeComponent();
            // Runs synchronously, so the window is not created until the network call returns or
            // throws.
            testKeisan();
        }

        /// <summary>
        /// テスト計算
        /// </summary>
        private void testKeisan()
        {


            try
            {
                //サービスのURL
                string url = "https://service.example/Echoit";
                string _ret = "";

                //HttpWebRequestクラスのインスタンスを作成
                HttpWebRequest webreq = (HttpWebRequest)WebRequest.Create(url);

                //メソッドをPOSTに指定
                webreq.ContentType = "application/codeGeneration+xml";
                webreq.Accept = "application/codeGeneration+xml";
                webreq.Method = "POST";

                //サーバ証明書を検証する
                System.Net.ServicePointManager.ServerCertificateValidationCallback = new System.Net.Security.RemoteCertificateValidationCallback(AcceptAllCertifications);

                System.Net.ServicePointManager.Expect100Continue = true;
                System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;

                //送信するデータの取得
                System.IO.Stream _postStream = webreq.GetRequestStream();

                // The relative path resolves against the current working directory, and a missing
                // file throws into the catch below.
                byte[] postDataBytes = System.IO.File.ReadAllBytes("xxxxx.xml");
                _postStream.Write(postDataBytes, 0, postDataBytes.Length);
                // GetResponse sends the body and waits for the reply, and a non-success HTTP
                // status raises a WebException.
                System.Net.HttpWebResponse _webres = (System.Net.HttpWebResponse)webreq.GetResponse();

                //サーバーからの応答を受信するためのStreamを取得
                System.IO.StreamReader _sr = new System.IO.StreamReader(_webres.GetResponseStream(), System.Text.Encoding.UTF8);

                //受信する
                _ret = _sr.ReadToEnd().ToString();
            }
            catch(Exception er)
            {
               
            }

        }

        private void RadioButton_Checked(object sender, RoutedEventArgs e)
        {

        }

        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            
        }

        private void btnSrchRefresh_Click(object sender, RoutedEventArgs e)
        {
        }

        private void btnSrchCncl_Click(object sender, RoutedEventArgs e)
        {
        }

        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {

        }
    }
}
