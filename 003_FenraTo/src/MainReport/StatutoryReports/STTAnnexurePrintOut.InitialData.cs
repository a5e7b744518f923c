/*
 * Sets up the statutory annexure print screen and wires its buttons. It derives the default file
 * name and output choices from OptionType, fills the segment and output combos, and defaults the
 * date pickers from the current company's period. It then asks the data service asynchronously for
 * exchange and book-type lists. The completion handler fills the exchange combo with every
 * exchange selected and builds a de-duplicated book-type list for them. OK and WhatsApp both run
 * the same fetch path and differ only in the WhatsAppCall flag.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.IO;
using System.Windows.Controls;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core;
using DevExpress.XtraReports.UI;
using Model;
using FenraTo.QueryDataProxy;
using AppControls;
using DevExpress.Xpf.Printing;

namespace FenraTo.MainReport.StatutoryReports
{
    public partial class STTAnnexurePrintOut : BaseControl, IBaseControl
    {
        /// <summary>
        /// Common Initializations
        /// </summary>
        private void FillInitialData()
        {
            IsLoading = true;
            // For example, ConsentNot1206 gives STTANEX, ConsentNot1261 gives Form10DB, and any
            // other option gives STTSUM.
            ctxtFileName.Text = OptionType == "ConsentNot1206" ? "STTANEX" : OptionType == "ConsentNot1261" ? "Form10DB" : "STTSUM";
            
            loSegmentType.Add(new GetSegmentType() { SEGMENT = "Cash" });
            loSegmentType.Add(new GetSegmentType() { SEGMENT = "Derivatives" });
            ccboSegment.ItemsSource = loSegmentType;
            ccboSegment.ValueMember = "SEGMENT";
            ccboSegment.DisplayMember = "SEGMENT";
            // Index 0 is Cash, so the segment text sent to the service below is "Cash" unless the
            // option is ConsentNot1245.
            ccboSegment.SelectedIndex = 0;

            lstSlctOutput.Add(new Model.tblld { Str1 = "Printer" });
            lstSlctOutput.Add(new Model.tblld { Str1 = "File" });
            lstSlctOutput.Add(new Model.tblld { Str1 = "DOS Preview" });
            lstSlctOutput.Add(new Model.tblld { Str1 = "Window Preview" });
            lstSlctOutput.Add(new Model.tblld { Str1 = "PDF" });
            // Option-specific entries go after the five fixed ones, so the index chosen below
            // still points at the same fixed entry.
            if (OptionType == "ConsentNot1206" || OptionType == "ConsentNot1245") lstSlctOutput.Add(new Model.tblld { Str1 = "Export to CSV" });
            if (OptionType == "ConsentNot1261") lstSlctOutput.Add(new Model.tblld { Str1 = "Digital File" });
            ccboSendOutput.ItemsSource = lstSlctOutput;
            // Index 3 is Window Preview for every option.
            ccboSendOutput.SelectedIndex = 3;
            ccboSendOutput.DisplayMember = "Str1";
            ccboSendOutput.ValueMember = "Str1";
            // ParseExact throws if the company start or end date is not in dd/MM/yyyy form.
            dtpFromDate.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpToDate.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpFOFromDate.DateTime = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpFOToDate.DateTime = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            mClient = ServiceFactory.CreateQuanevoDataClient();
            // The handler is attached before the async call starts so the completion cannot be
            // missed.
            mClient.getCashSegmentCumulCompleted += new EventHandler<getCashSegmentCumulCompletedEventArgs>(mClient_getCashSegmentCumulCompleted);
            // ConsentNot1245 sends the option name itself as the argument; every other option
            // sends the selected segment.
            mClient.getCashSegmentCumulAsync(OptionType == "ConsentNot1245" ? OptionType : ccboSegment.Text.Trim());
            IsReadOnlyControls(true, "Printing");
            // Controls were just made read-only, and only ConsentNot1206 gets the segment combo
            // back for editing.
            if (OptionType == "ConsentNot1206") ccboSegment.IsEnabled = true;
            ccboSendOutput.Focus();
        }

        void mClient_getCashSegmentCumulCompleted(object sender, getCashSegmentCumulCompletedEventArgs e)
        {
            // Each subscription serves one response, so a repeated FillInitialData does not stack
            // handlers.
            mClient.getCashSegmentCumulCompleted -= new EventHandler<getCashSegmentCumulCompletedEventArgs>(mClient_getCashSegmentCumulCompleted);
            List<ListContainer> llstInput = null;
            // Loading is cleared even when the call fails or the result cannot be unpacked.
            IsLoading = false;
            // The unpacked container holds exchanges at index 0 and book types at index 1.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out llstInput))
            {
                loExchange = DeCompressor.Execute<List<getExchangemaster>>(llstInput[0].ListItem);
                ccboExchange.ItemsSource = loExchange;
                ccboExchange.DisplayMember = "CODE";
                ccboExchange.ValueMember = "CODE";
                ccboExchange.SelectAllItems();

                var nn = new List<Booktype>();
                foreach (var item in ccboExchange.SelectedItems)
                {
                    var x = new { cbcExchSelectedItem = (getExchangemaster)item };
                    // Only book types whose EXCHANGE matches a selected exchange CODE are
                    // collected. With every exchange selected, this covers each exchange.
                    nn.AddRange(DeCompressor.Execute<List<Booktype>>(llstInput[1].ListItem).ToList().Where(p => p.EXCHANGE == x.cbcExchSelectedItem.CODE).ToList().Distinct());
                }
                // A book type listed under two exchanges appears once, keeping its first entry,
                // and the list is sorted by name.
                List<Booktype> _Booktype = nn.GroupBy(p => p.BookType).Select(g => g.First()).ToList().OrderBy(s => s.BookType).ToList();
                cbcBookType.ItemsSource = _Booktype;
                cbcBookType.DisplayMember = "BookType";
                cbcBookType.ValueMember = "BookType";
                cbcBookType.SelectAllItems();
                // The full, unfiltered book-type list is kept separately with its exchange values.
                _BookType = DeCompressor.Execute<List<Booktype>>(llstInput[1].ListItem);
                IsLoading = false;
            }
        }

        /// <summary>
        /// To Call the Function Based on the Button
        /// </summary>
        private void ButtonFuncCall()
        {
            this.navCrud.OkFunc = () =>
            {
                // The flag is set before the shared click path so the later output step can tell a
                // plain OK from a WhatsApp send.
                WhatsAppCall = false;
                BasicButtons_OkClick();
                return true;
            };
            this.navCrud.WhatsAppFunc = () =>
            {
                WhatsAppCall = true;
                BasicButtons_OkClick();
                return true;
            };
            this.navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// To Initiliaze the Function Based on the Button Clicks.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            // Clicks that arrive before the page is marked loaded fetch nothing.
            if (_IsPageLoaded)
            {
                GetData();
            }
        }
    }
}
