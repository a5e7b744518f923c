/*
 * Private nested classes each hold one captured value beside one method that reads it. Four
 * methods are match tests: a GrossNotionalDel or modDematdelReq record, or a BenToClientSC row,
 * matches when its client, scrip, bendp code and bendp id all equal the captured values. aiaq
 * saves a downloaded zip stream to a file the user picks and can then unpack it, and aiar zeroes
 * PERMITQTY on rows found in a captured list.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using Model;
using FenraTo.AddonProxy;

namespace FenraTo.DayToDay.ShareIODemat
{   
    public partial class BenToClient : BaseControl, IBaseControl, IComponentConnector
    {
        private sealed partial class uv
        {
            public BenToClientSC _BentoCl;

            /// <summary>
            /// Only COMPCODE is trimmed, so the record's CSCRIPCODE must already carry no padding
            /// for a match.
            /// </summary>
            public bool aial(GrossNotionalDel x) => x.CCLIENTCODE == _BentoCl.OOWNCODE && x.CSCRIPCODE == _BentoCl.COMPCODE.Trim() && x.CBENDPCODE == _BentoCl.CBENDPCODE && x.CBENDPID == _BentoCl.CBENDPID;
        }

        private sealed class uw
        {
            public BenToClientSC _BentoCl;

            /// <summary>
            /// Unlike aial, COMPCODE is compared untrimmed, so trailing spaces on either side make
            /// the match fail.
            /// </summary>
            public bool aian(modDematdelReq x) => x.CCLIENTCODE == _BentoCl.OOWNCODE && x.CSCRIPCODE == _BentoCl.COMPCODE && x.CBENDPCODE == _BentoCl.CBENDPCODE && x.CBENDPID == _BentoCl.CBENDPID;
        }

        private sealed class ux
        {
            public BenToClientSC loitem;

            public bool aiao(GrossNotionalDel x) => x.CCLIENTCODE == loitem.OOWNCODE && x.CSCRIPCODE == loitem.COMPCODE.Trim() && x.CBENDPCODE == loitem.CBENDPCODE && x.CBENDPID == loitem.CBENDPID;
        }

        private sealed class uy
        {
            public string[] lcStr;

            /// <summary>
            /// lcStr needs at least four entries, read as owner code, company code, bendp id, then
            /// bendp code; both sides are trimmed before comparing.
            /// </summary>
            public bool aiap(BenToClientSC x) => x.OOWNCODE.Trim() == Convert.ToString(lcStr[0]).Trim() && x.COMPCODE.Trim() == Convert.ToString(lcStr[1]).Trim() && x.CBENDPID.Trim() == Convert.ToString(lcStr[2]).Trim() && x.CBENDPCODE.Trim() == Convert.ToString(lcStr[3]).Trim();
        }

        private sealed class uz
        {
            public DownloadFileCompletedEventArgs e;

            public void aiaq(bool paraFlag)
            {
                // When paraFlag is false nothing is saved.
                if (paraFlag)
                {
                    var saveFileDialog = new SaveFileDialog
                    {
                        DefaultExt = ("*.Zip"),
                        Filter = ("All files (*.Zip)|*.Zip")
                    };
                    var text = e.Result.ZipName;
                    // A name such as "Deliv.csv" is offered as "Deliv.zip".
                    text = text.Replace(".csv", ".zip");
                    saveFileDialog.DefaultFileName = text;
                    var filterIndex = saveFileDialog.ShowDialog();
                    // Writing goes ahead only on a confirmed dialog; a null or false result skips
                    // it.
                    if (filterIndex.GetValueOrDefault() && filterIndex.HasValue)
                    {
                        var binaryWriter = new System.IO.BinaryWriter(saveFileDialog.OpenFile());
                        binaryWriter.Write(e.Result.ZipStream);
                        binaryWriter.Close();
                        ErrorWindow.Result result = MessageHelper.Show("Csv file Downloaded Successfully");
                        // Answering Yes unpacks the saved zip and opens it.
                        if (result == ErrorWindow.Result.Yes)
                        {
                            DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                        }
                    }
                }

            }
        }

        private sealed class va
        {
            public List<BenToClientSC> _BenToClientSCTem;

            /// <summary>
            /// Rows that Contains finds in the list drop to zero permitted quantity; all others
            /// keep theirs.
            /// </summary>
            public void aiar(BenToClientSC y) => y.PERMITQTY = _BenToClientSCTem.Contains(y) ? 0 : y.PERMITQTY;
        }
    }
}
