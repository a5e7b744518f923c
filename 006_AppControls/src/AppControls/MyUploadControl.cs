/*
 * Configures the base chunked uploader with a server handler address chosen when the control
 * loads, and adds overloads that wrap a file dialog selection, a stream or a string as a queued
 * item. The address comes from the WAS_Server application setting, and IsUploadImage selects which
 * handler format it is put into. IsUploadImage is read only in the Loaded handler, so it must be
 * set before the control loads. Each AddItem overload appends to Items and, by default, calls
 * StartUpload, which sends the head of Items.
 */
using System.Windows;
using FenraTo;
using DevExpress.Xpf.Controls;
using Microsoft.Win32;
using System.IO;
using System;
using System.Text;

namespace AppControls
{
    public class MyUploadControl : UploadControl
    {
        public MyUploadControl()
        {
            // Address setup waits for Loaded, so a value of IsUploadImage set in markup is already
            // applied and designer instances can skip it.
            this.Loaded += new RoutedEventHandler(UploadControl_Loaded);
            PackageSize = 222222;
            ShowTotalUploadProgress = true;
        }

        public bool IsUploadImage { get; set; }

        private void UploadControl_Loaded(object sender, RoutedEventArgs e)
        {
            if (!(System.ComponentModel.DesignerProperties.GetIsInDesignMode(this)))
            {
                IsTabStop = false;
                // The WAS_Server setting is put into the handler format string of PhotoImageDB or
                // FilePhotoImageDB. The server path below is PhotoImageDB's root in both cases.
                WebHandlerUri = IsUploadImage ? new System.ServiceModel.EndpointAddress(new System.Uri(string.Format(UploadInfo.PhotoImageDB.handler, ConfigurationManager.AppSettings["WAS_Server"]))).Uri : new System.ServiceModel.EndpointAddress(new System.Uri(string.Format(UploadInfo.FilePhotoImageDB.handler, ConfigurationManager.AppSettings["WAS_Server"]))).Uri;
                UploadServerPath = UploadInfo.PhotoImageDB.root;
            }
        }

        public void AddItem(OpenFileDialog ofd, bool IsStartAutoUpload = true)
        {
            Stream fileStream = ofd.OpenFile();
            // ItemInfo takes the opened stream. The base class disposes the item once its upload
            // finishes.
            ItemInfo info = new ItemInfo(ofd.SafeFileName, fileStream);
            Uri u = WebHandlerUri;
            // StartUpload sends Items[0], so this item is the one uploaded only if the list was
            // empty beforehand.
            Items.Add(info);
            if (IsStartAutoUpload)
                StartUpload();
        }

        public void AddItem(Stream stream, string FileName, bool IsStartAutoUpload = true)
        {
            try
            {
                ItemInfo info = new ItemInfo(FileName, stream);
                Uri u = WebHandlerUri;
                Items.Add(info);
                if (IsStartAutoUpload)
                {
                    StartUpload();
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        public void AddItem(string oContent, string filename, bool IsStartAutoUpload = true)
        {
            try
            {
                Uri u = WebHandlerUri;
                System.Byte[] byteUTF8 = Encoding.UTF8.GetBytes(oContent);
                // The string is sent as its UTF-8 bytes.
                MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(oContent));
                ItemInfo info = new ItemInfo(filename, ms);
                Items.Add(info);
                if (IsStartAutoUpload)
                {
                    StartUpload();
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        public void RemoveUploadItem()
        {
            // Removes the head item without disposing it. List.RemoveAt throws when the list is
            // empty.
            Items.RemoveAt(0);
        }

        public bool IsFTPUpload { get; set; }

    }

}
