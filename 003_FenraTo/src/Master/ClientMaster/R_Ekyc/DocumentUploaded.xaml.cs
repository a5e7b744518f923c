/*
 * Shows the documents uploaded for an eKYC record. The constructor starts an asynchronous service
 * request by client code and document number. The completion handler decodes the result and splits
 * the entries. Entries with a video URL have their bytes written to an .mp4 file under the
 * application's Download folder, which then plays in the media element. All other entries are
 * copied into a list bound to the flip view.
 */
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using AppControls;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Model;
using FenraTo.MasterProxy;
using System.Windows.Controls.Primitives;
using System.Windows.Markup;
using DevExpress.Xpf.WindowsUI;
using System.IO;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    public partial class DocumentUploaded : BaseControl, IBaseControl
    {
        private MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Raw entries decoded from the service; the list below keeps only non-video entries with
        /// their client code, image bytes and document number.
        /// </summary>
        List<DocUploadedSC> _listDocUploaded = new List<DocUploadedSC>();
        List<DocUploadedSC> _listDocUploadedFinal = new List<DocUploadedSC>();
        /// <summary>
        /// Reads and writes LayoutRootdoc's DataContext cast to DocUploadedSC.
        /// </summary>
        public DocUploadedSC DocUploadedSCContext
        {
            get { return (DocUploadedSC)LayoutRootdoc.DataContext; }
            set { LayoutRootdoc.DataContext = value; }
        }
        public DocumentUploaded(Model.REkycSC _EkycSC)
        {
            this.InitializeComponent();

            this.FullDocumentUploaded(_EkycSC);
        }
        /// <summary>
        /// Builds a fresh proxy and subscribes the handler before the call, so the completion event
        /// is caught; "DocImg" and a null user state are passed through.
        /// </summary>
        public void FullDocumentUploaded(Model.REkycSC _EkycSC)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getEkycDocDetailsCompleted +=new EventHandler<getEkycDocDetailsCompletedEventArgs>(_MasterProxy_getEkycDocDetailsCompleted);
            _MasterProxy.getEkycDocDetailsAsync(_EkycSC.CCLIENTCODE, _EkycSC.NEKYCDOUCMENTNO, "DocImg", null);
        }

        void _MasterProxy_getEkycDocDetailsCompleted(object sender, getEkycDocDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> _Results;
            // Proceeds only when ErrorHandle accepts the call's error and Execute yields
            // containers.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _Results))
                {
                    _listDocUploaded = DeCompressor.Execute<List<DocUploadedSC>>(_Results[0].ListItem);

                    foreach (var lstvalue in _listDocUploaded)
                    {
                        if (!string.IsNullOrWhiteSpace(lstvalue.cVideoUrl))
                        {
                            string path = string.Empty;
                            path = _listDocUploaded[0].cVideoUrl;

                            byte[] _imageContent = lstvalue.DOCIMG;
                            if (_imageContent != null)
                            {
                                // Name joins client code, "_Vdo_", a random number from 1 to
                                // 999999 and the UTC time of day with colons and dots removed,
                                // e.g. 12:05:30.1234567 becomes 1205301234567.
                                path = AppDomain.CurrentDomain.BaseDirectory + "Download\\" + _listDocUploaded[0].CCLIENTCODE + "_Vdo_" + new Random().Next(1, 1000000) + Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".mp4";
                                // If a file already exists at that path, it is deleted and nothing
                                // is written this pass.
                                if (File.Exists(path))
                                    File.Delete(path);
                                else
                                    File.WriteAllBytes(path, _imageContent);

                                // Each video entry with bytes replaces the source, so the last one
                                // plays.
                                mdeIpvDtls.SourceWithAutoplay = path;
                            }
                        }
                        else
                        {
                            _listDocUploadedFinal.Add(new DocUploadedSC
                            {
                                CCLIENTCODE = lstvalue.CCLIENTCODE,
                                DOCIMG = lstvalue.DOCIMG,
                                NEKYCDOUCMENTNO = lstvalue.NEKYCDOUCMENTNO
                            });
                        }
                    }
                    // Bound once after the loop, keeping service order.
                    flipView.ItemsSource = _listDocUploadedFinal;
                }
            }
        }

        public string GetTitle()
        {
            return "Document Uploaded";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {

        }
    }
}
