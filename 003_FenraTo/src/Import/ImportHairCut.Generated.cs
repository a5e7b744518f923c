/*
 * Builds the import screen entirely in code and holds small helper objects that save archives
 * returned by the server. InitializeComponent creates every control field, nests the controls in
 * layout groups in display order, and attaches the event handlers from the control-events part of
 * the class. Each saver holds one service reply (or, for ZipFileSaver, the zip details) and
 * exposes Save(bool) for a handler such as ConfirmationWindow.WorkDone. On true it asks for a
 * target file, writes the archive bytes there and, if the user confirms the message, unpacks it
 * with DeCompressor.UnZipFileOpen. NarrationCodeFilter wraps a picked narration entry as a
 * predicate over narration items.
 */
namespace FenraTo.Import
{
    using System;
    using System.IO;
    using System.Linq;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;
    using AppControls;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Grid.LookUp;
    using DevExpress.Xpf.LayoutControl;
    using TalteTra;
    using Model;

    public partial class ImportHairCut
    {
        /// <summary>
        /// The fields below hold references to the controls that InitializeComponent creates. They
        /// stay null until that method has run.
        /// </summary>
        internal LayoutControl LayoutRoot;
        /// <summary>
        /// Holds all input groups stacked vertically; LayoutRoot places it above the two data
        /// grids.
        /// </summary>
        internal LayoutGroup lyoutTop;
        internal LayoutGroup lytgRcbdl;
        internal LayoutGroup lygrpDate;
        internal LayoutItem lyTransDate;
        /// <summary>
        /// Its DateTime is sent with both settlement detail requests, the one from the book type
        /// popup and the one from its own validation.
        /// </summary>
        internal DateEdit dtxtTransactionDate;
        internal LayoutItem lyPayoutDate;
        internal DateEdit dtxtPayoutDate;
        internal LayoutItem lblexchandbooktype;
        /// <summary>
        /// After its popup closes, its Text is overwritten with EXCHCODE;GROUPCODE;VALLAN from the
        /// chosen settlement row.
        /// </summary>
        internal LookUpEdit cboExchangeBooktype;
        internal LayoutItem lblDepository;
        internal ComboBoxEdit ccboDepository;
        internal LayoutItem lblFiletoconvert;
        internal ComboBoxEdit ccboConvFile;
        internal LayoutItem lblDirectPayout;
        internal CheckEdit chkDirectPayout;
        internal LayoutItem lblIgSTT;
        internal CheckEdit chkIgSTT;
        internal LayoutItem lblDataDownloadDate;
        internal DateEdit dtxtDataDownloadDate;
        internal LayoutGroup lytgExchangeDtls;
        internal LayoutItem lblExchange;
        /// <summary>
        /// Its popup state decides the Space toggle for both exchange combos.
        /// </summary>
        internal ComboBoxEdit ccboExchange;
        internal LayoutItem lblImportTZScrip;
        internal CheckEdit chkImpTZScrip;
        internal LayoutItem lblCBSeries;
        internal LookupEditSeriesMaster leSeries;
        internal LayoutItem lblFileType;
        internal ComboBoxEdit cboFileType;
        internal LayoutGroup lygDpDetails;
        internal LayoutItem lblDpDetails;
        /// <summary>
        /// Its items are the NSDL entries from the DP details reply, displayed and matched by
        /// DPCode.
        /// </summary>
        internal LookUpEdit leDpDetails;
        /// <summary>
        /// Receives the depository name of the chosen DP entry.
        /// </summary>
        internal TextEdit ctxtDPName;
        internal LayoutGroup lgapprovedscrip;
        internal LayoutItem lblapprovedscrip;
        internal CheckEdit chkapprovedscrip;
        internal LayoutItem lgmutualvar;
        internal CheckEdit chkmutualvar;
        internal LayoutItem lgapplyPoa;
        internal CheckEdit chkApplPoa;
        internal LayoutItem lblPOAId;
        internal TextEdit ctxtPoaID;
        internal LayoutGroup lytgPathofVarFile;
        internal TextEdit txtPathofVarFile;
        internal LayoutItem lblPathofVarFile;
        /// <summary>
        /// Turned back on by the upload-completed handler and by each import completion handler.
        /// </summary>
        internal Button btnPath;
        internal LayoutItem lblBrowseFile1;
        /// <summary>
        /// Made visible when a file is picked; its display format string is set to the string
        /// UploadFile returns.
        /// </summary>
        internal ProgressBarEdit prgBar;
        internal LayoutItem lblVarPer;
        internal SpinEdit nspnVarPer;
        internal LayoutItem lblAddVar;
        internal CheckEdit chkVarToCurrent;
        internal LayoutItem lyTradeUpload;
        /// <summary>
        /// Enabled or disabled from the second entry of the role reply, for option brAddonUtili1271
        /// only.
        /// </summary>
        internal CheckEdit chkTradeUpload;
        internal LayoutGroup lytgPathofVarFile2;
        internal LayoutItem lblPathofVarFile2;
        internal TextEdit txtPathofVarFile2;
        internal LayoutItem lblBrowseFile2;
        /// <summary>
        /// Starts an upload into UploadVar2 rather than UploadVar, and does not touch the progress
        /// bar.
        /// </summary>
        internal Button btnPath2;
        internal LayoutGroup lytgSimplyMergeFile;
        internal LayoutItem lblSimplyMergeFile;
        internal CheckEdit chkSimplyMergeFile;
        internal LayoutGroup lytgCashBankDtls;
        internal LayoutItem lblBankcode;
        internal MyLookUp mylookupBankCode;
        internal LayoutItem lblBankName;
        /// <summary>
        /// Shows the FIBSACCT value of the bank chosen in mylookupBankCode.
        /// </summary>
        internal TextEdit txtBankName;
        internal LayoutGroup lytgNarration;
        internal LayoutItem lblNarration;
        /// <summary>
        /// The only narration lookup whose popup the shared Space handler toggles.
        /// </summary>
        internal MyLookUp ccboNarrationcode;
        internal LayoutItem lblNarration1;
        internal TextEdit ctxtNarration1;
        internal LayoutItem lblNarration2;
        internal TextEdit ctxtNarration2;
        internal LayoutItem lblNarration3;
        internal TextEdit ctxtNarration3;
        internal LayoutItem lblNarration4;
        internal TextEdit ctxtNarration4;
        internal LayoutGroup lytgBenInfo;
        internal LayoutGroup lygrpBenStkUpto;
        internal LayoutItem lblExchange2;
        /// <summary>
        /// Shares ccboExchange's key handler, so its popup opens and closes together with
        /// ccboExchange's.
        /// </summary>
        internal ComboBoxEdit ccboExchange2;
        internal LayoutItem lblFirmNumber;
        internal ComboBoxEdit cboFirmSelection;
        internal LayoutItem lblBenStkUpto;
        internal DateEdit dtxtBenStkUpto;
        internal LayoutItem lblBenMastExchange;
        internal CheckEdit chkBenMastExchange;
        internal LayoutItem lyExBankUpload;
        /// <summary>
        /// Enabled only when the trade role reply is exactly the string true, for options that fall
        /// through to the last branch of that handler.
        /// </summary>
        internal CheckEdit chkBankUpload;
        internal LayoutItem lyAcNo;
        internal CheckEdit chkAcNo;
        internal LayoutItem lyitmpurpose;
        internal MyLookUp lePurpose;
        internal LayoutItem lycrud;
        /// <summary>
        /// Its Ok, delete and Custom buttons are switched by the role replies and turned back on by
        /// the import completion handlers.
        /// </summary>
        internal ActionControl navCrud;
        internal LayoutGroup lygrpDiv;
        internal LayoutItem SeriesJV;
        internal MyLookUp cbJvSeries;
        internal DateEdit dtJVdate;
        internal LayoutItem divDebit;
        /// <summary>
        /// Its search button opens the account search window. Losing focus with text checks the
        /// code with the service and disables the box until the reply arrives.
        /// </summary>
        internal MySearchEdit cTxtDivDrAcc;
        internal LayoutItem divDebitName;
        /// <summary>
        /// Filled from the search window's selected row or from the first row of the code check.
        /// </summary>
        internal TextEdit cTxtDivDrAccName;
        internal LayoutGroup lytgNarrationjv;
        internal LayoutItem lblNarrationjv;
        /// <summary>
        /// Its selection fills the four jv narration boxes.
        /// </summary>
        internal MyLookUp ccboNarrationcodejv;
        internal LayoutItem lblNarration1jv;
        internal TextEdit ctxtNarration1jv;
        internal LayoutItem lblNarration2jv;
        internal TextEdit ctxtNarration2jv;
        internal LayoutItem lblNarration3jv;
        internal TextEdit ctxtNarration3jv;
        internal LayoutItem lblNarration4jv;
        internal TextEdit ctxtNarration4jv;
        internal LayoutItem Seriesledger;
        internal MyLookUp cbRecSeries;
        internal DateEdit dtLedgerdate;
        internal LayoutGroup lytgNarrationRec;
        internal LayoutItem lblNarrationRec;
        /// <summary>
        /// Its selection fills the four Rec narration boxes.
        /// </summary>
        internal MyLookUp ccboNarrationcodeRec;
        internal LayoutItem lblNarration1Rec;
        internal TextEdit ctxtNarration1Rec;
        internal LayoutItem lblNarration2Rec;
        internal TextEdit ctxtNarration2Rec;
        internal LayoutItem lblNarration3Rec;
        internal TextEdit ctxtNarration3Rec;
        internal LayoutItem lblNarration4Rec;
        internal TextEdit ctxtNarration4Rec;
        internal LayoutGroup lyoutgrid;
        /// <summary>
        /// Its current row is read as a Reversepayment when Space toggles RowState.
        /// </summary>
        internal GridControl grdImportData;
        internal EvraNex grvwImportData;
        internal LayoutGroup lyoutgrid2;
        internal GridControl grdEKYCData;
        /// <summary>
        /// No handlers are attached to this grid or its view.
        /// </summary>
        internal EvraNex grvwKYCData;

        /// <summary>
        /// The content is set before the item joins the group, so the item enters the tree already
        /// holding its editor. Each call adds to the end of the group, which fixes the display
        /// order.
        /// </summary>
        private static void AddItem(LayoutGroup group, LayoutItem item, UIElement content)
        {
            item.Content = content;
            group.Children.Add(item);
        }

        /// <summary>
        /// This builds the whole visual tree in code. The order of the Children.Add calls is the
        /// on-screen order, so moving a block moves the control. The transaction date handler is
        /// attached to Validate, so it runs when the editor validates its value, not on every focus
        /// change. ccboExchange2 shares ccboExchange_KeyDown, and the three narration lookups
        /// (plain, jv and Rec) share one KeyDown and one SelectedIndexChanged handler. Those
        /// handlers therefore have to act on the sender and not on a fixed field. ctxtDPName,
        /// txtPathofVarFile, dtJVdate and dtLedgerdate go straight into their groups without a
        /// LayoutItem, so they get no caption of their own. Each grid is given its view before the
        /// grid is added to the layout, and the import grid's KeyDown is handled on the view, not
        /// on the grid.
        /// </summary>
        private void InitializeComponent()
        {
            LayoutRoot = new LayoutControl { Orientation = Orientation.Vertical };
            lyoutTop = new LayoutGroup { Orientation = Orientation.Vertical };
            lytgRcbdl = new LayoutGroup { Orientation = Orientation.Vertical };
            lygrpDate = new LayoutGroup();

            lyTransDate = new LayoutItem();
            dtxtTransactionDate = new DateEdit();
            dtxtTransactionDate.Validate += dtxtTransactionDate_LostFocus;
            AddItem(lygrpDate, lyTransDate, dtxtTransactionDate);

            lyPayoutDate = new LayoutItem();
            dtxtPayoutDate = new DateEdit();
            AddItem(lygrpDate, lyPayoutDate, dtxtPayoutDate);

            lblexchandbooktype = new LayoutItem();
            cboExchangeBooktype = new LookUpEdit();
            cboExchangeBooktype.PopupClosed += cboExchangeBooktype_PopupClosed;
            AddItem(lygrpDate, lblexchandbooktype, cboExchangeBooktype);

            lblDepository = new LayoutItem();
            ccboDepository = new ComboBoxEdit();
            ccboDepository.KeyDown += ccboDepository_KeyDown;
            AddItem(lygrpDate, lblDepository, ccboDepository);

            lblFiletoconvert = new LayoutItem();
            ccboConvFile = new ComboBoxEdit();
            ccboConvFile.KeyDown += ccboConvFile_KeyDown;
            AddItem(lygrpDate, lblFiletoconvert, ccboConvFile);

            lblDirectPayout = new LayoutItem();
            chkDirectPayout = new CheckEdit();
            AddItem(lygrpDate, lblDirectPayout, chkDirectPayout);

            lblIgSTT = new LayoutItem();
            chkIgSTT = new CheckEdit();
            AddItem(lygrpDate, lblIgSTT, chkIgSTT);

            lblDataDownloadDate = new LayoutItem();
            dtxtDataDownloadDate = new DateEdit();
            AddItem(lygrpDate, lblDataDownloadDate, dtxtDataDownloadDate);

            lytgRcbdl.Children.Add(lygrpDate);
            lyoutTop.Children.Add(lytgRcbdl);

            lytgExchangeDtls = new LayoutGroup();

            lblExchange = new LayoutItem();
            ccboExchange = new ComboBoxEdit();
            ccboExchange.KeyDown += ccboExchange_KeyDown;
            AddItem(lytgExchangeDtls, lblExchange, ccboExchange);

            lblImportTZScrip = new LayoutItem();
            chkImpTZScrip = new CheckEdit();
            AddItem(lytgExchangeDtls, lblImportTZScrip, chkImpTZScrip);

            lblCBSeries = new LayoutItem();
            leSeries = new LookupEditSeriesMaster();
            AddItem(lytgExchangeDtls, lblCBSeries, leSeries);

            lblFileType = new LayoutItem();
            cboFileType = new ComboBoxEdit();
            AddItem(lytgExchangeDtls, lblFileType, cboFileType);

            lyoutTop.Children.Add(lytgExchangeDtls);

            lygDpDetails = new LayoutGroup();

            lblDpDetails = new LayoutItem();
            leDpDetails = new LookUpEdit();
            leDpDetails.SelectedIndexChanged += leDpDetails_SelectedIndexChanged;
            AddItem(lygDpDetails, lblDpDetails, leDpDetails);

            ctxtDPName = new TextEdit();
            lygDpDetails.Children.Add(ctxtDPName);

            lyoutTop.Children.Add(lygDpDetails);

            lgapprovedscrip = new LayoutGroup();

            lblapprovedscrip = new LayoutItem();
            chkapprovedscrip = new CheckEdit();
            AddItem(lgapprovedscrip, lblapprovedscrip, chkapprovedscrip);

            lgmutualvar = new LayoutItem();
            chkmutualvar = new CheckEdit();
            AddItem(lgapprovedscrip, lgmutualvar, chkmutualvar);

            lgapplyPoa = new LayoutItem();
            chkApplPoa = new CheckEdit();
            AddItem(lgapprovedscrip, lgapplyPoa, chkApplPoa);

            lblPOAId = new LayoutItem();
            ctxtPoaID = new TextEdit();
            AddItem(lgapprovedscrip, lblPOAId, ctxtPoaID);

            lyoutTop.Children.Add(lgapprovedscrip);

            lytgPathofVarFile = new LayoutGroup();

            txtPathofVarFile = new TextEdit();
            lytgPathofVarFile.Children.Add(txtPathofVarFile);

            lblPathofVarFile = new LayoutItem();
            btnPath = new Button();
            btnPath.Click += btnPath_Click;
            AddItem(lytgPathofVarFile, lblPathofVarFile, btnPath);

            lblBrowseFile1 = new LayoutItem();
            prgBar = new ProgressBarEdit();
            AddItem(lytgPathofVarFile, lblBrowseFile1, prgBar);

            lblVarPer = new LayoutItem();
            nspnVarPer = new SpinEdit();
            AddItem(lytgPathofVarFile, lblVarPer, nspnVarPer);

            lblAddVar = new LayoutItem();
            chkVarToCurrent = new CheckEdit();
            AddItem(lytgPathofVarFile, lblAddVar, chkVarToCurrent);

            lyTradeUpload = new LayoutItem();
            chkTradeUpload = new CheckEdit();
            AddItem(lytgPathofVarFile, lyTradeUpload, chkTradeUpload);

            lyoutTop.Children.Add(lytgPathofVarFile);

            lytgPathofVarFile2 = new LayoutGroup();

            lblPathofVarFile2 = new LayoutItem();
            txtPathofVarFile2 = new TextEdit();
            AddItem(lytgPathofVarFile2, lblPathofVarFile2, txtPathofVarFile2);

            lblBrowseFile2 = new LayoutItem();
            btnPath2 = new Button();
            btnPath2.Click += btnPath2_Click;
            AddItem(lytgPathofVarFile2, lblBrowseFile2, btnPath2);

            lyoutTop.Children.Add(lytgPathofVarFile2);

            lytgSimplyMergeFile = new LayoutGroup();

            lblSimplyMergeFile = new LayoutItem();
            chkSimplyMergeFile = new CheckEdit();
            AddItem(lytgSimplyMergeFile, lblSimplyMergeFile, chkSimplyMergeFile);

            lyoutTop.Children.Add(lytgSimplyMergeFile);

            lytgCashBankDtls = new LayoutGroup();

            lblBankcode = new LayoutItem();
            mylookupBankCode = new MyLookUp();
            mylookupBankCode.SelectedIndexChanged += mylookupBankCode_SelectedIndexChanged;
            AddItem(lytgCashBankDtls, lblBankcode, mylookupBankCode);

            lblBankName = new LayoutItem();
            txtBankName = new TextEdit();
            AddItem(lytgCashBankDtls, lblBankName, txtBankName);

            lyoutTop.Children.Add(lytgCashBankDtls);

            lytgNarration = new LayoutGroup { Orientation = Orientation.Vertical };

            lblNarration = new LayoutItem();
            ccboNarrationcode = new MyLookUp();
            ccboNarrationcode.KeyDown += ccboNarrationcode_KeyDown;
            ccboNarrationcode.SelectedIndexChanged += ccboNarrationcode_SelectedIndexChanged;
            AddItem(lytgNarration, lblNarration, ccboNarrationcode);

            lblNarration1 = new LayoutItem();
            ctxtNarration1 = new TextEdit();
            AddItem(lytgNarration, lblNarration1, ctxtNarration1);

            lblNarration2 = new LayoutItem();
            ctxtNarration2 = new TextEdit();
            AddItem(lytgNarration, lblNarration2, ctxtNarration2);

            lblNarration3 = new LayoutItem();
            ctxtNarration3 = new TextEdit();
            AddItem(lytgNarration, lblNarration3, ctxtNarration3);

            lblNarration4 = new LayoutItem();
            ctxtNarration4 = new TextEdit();
            AddItem(lytgNarration, lblNarration4, ctxtNarration4);

            lyoutTop.Children.Add(lytgNarration);

            lytgBenInfo = new LayoutGroup { Orientation = Orientation.Vertical };
            lygrpBenStkUpto = new LayoutGroup();

            lblExchange2 = new LayoutItem();
            ccboExchange2 = new ComboBoxEdit();
            ccboExchange2.KeyDown += ccboExchange_KeyDown;
            AddItem(lygrpBenStkUpto, lblExchange2, ccboExchange2);

            lblFirmNumber = new LayoutItem();
            cboFirmSelection = new ComboBoxEdit();
            AddItem(lygrpBenStkUpto, lblFirmNumber, cboFirmSelection);

            lblBenStkUpto = new LayoutItem();
            dtxtBenStkUpto = new DateEdit();
            AddItem(lygrpBenStkUpto, lblBenStkUpto, dtxtBenStkUpto);

            lblBenMastExchange = new LayoutItem();
            chkBenMastExchange = new CheckEdit();
            AddItem(lygrpBenStkUpto, lblBenMastExchange, chkBenMastExchange);

            lyExBankUpload = new LayoutItem();
            chkBankUpload = new CheckEdit();
            AddItem(lygrpBenStkUpto, lyExBankUpload, chkBankUpload);

            lyAcNo = new LayoutItem();
            chkAcNo = new CheckEdit();
            AddItem(lygrpBenStkUpto, lyAcNo, chkAcNo);

            lyitmpurpose = new LayoutItem();
            lePurpose = new MyLookUp();
            AddItem(lygrpBenStkUpto, lyitmpurpose, lePurpose);

            lycrud = new LayoutItem();
            navCrud = new ActionControl();
            AddItem(lygrpBenStkUpto, lycrud, navCrud);

            lytgBenInfo.Children.Add(lygrpBenStkUpto);
            lyoutTop.Children.Add(lytgBenInfo);

            lygrpDiv = new LayoutGroup { Orientation = Orientation.Vertical };

            SeriesJV = new LayoutItem();
            cbJvSeries = new MyLookUp();
            AddItem(lygrpDiv, SeriesJV, cbJvSeries);

            dtJVdate = new DateEdit();
            lygrpDiv.Children.Add(dtJVdate);

            divDebit = new LayoutItem();
            cTxtDivDrAcc = new MySearchEdit();
            cTxtDivDrAcc.SearchClicked += cTxtDivDrAcc_SearchClicked;
            cTxtDivDrAcc.LostFocus += ctxtDivDrAcc_LostFocus;
            AddItem(lygrpDiv, divDebit, cTxtDivDrAcc);

            divDebitName = new LayoutItem();
            cTxtDivDrAccName = new TextEdit();
            AddItem(lygrpDiv, divDebitName, cTxtDivDrAccName);

            lytgNarrationjv = new LayoutGroup { Orientation = Orientation.Vertical };

            lblNarrationjv = new LayoutItem();
            ccboNarrationcodejv = new MyLookUp();
            ccboNarrationcodejv.KeyDown += ccboNarrationcode_KeyDown;
            ccboNarrationcodejv.SelectedIndexChanged += ccboNarrationcode_SelectedIndexChanged;
            AddItem(lytgNarrationjv, lblNarrationjv, ccboNarrationcodejv);

            lblNarration1jv = new LayoutItem();
            ctxtNarration1jv = new TextEdit();
            AddItem(lytgNarrationjv, lblNarration1jv, ctxtNarration1jv);

            lblNarration2jv = new LayoutItem();
            ctxtNarration2jv = new TextEdit();
            AddItem(lytgNarrationjv, lblNarration2jv, ctxtNarration2jv);

            lblNarration3jv = new LayoutItem();
            ctxtNarration3jv = new TextEdit();
            AddItem(lytgNarrationjv, lblNarration3jv, ctxtNarration3jv);

            lblNarration4jv = new LayoutItem();
            ctxtNarration4jv = new TextEdit();
            AddItem(lytgNarrationjv, lblNarration4jv, ctxtNarration4jv);

            lygrpDiv.Children.Add(lytgNarrationjv);

            Seriesledger = new LayoutItem();
            cbRecSeries = new MyLookUp();
            AddItem(lygrpDiv, Seriesledger, cbRecSeries);

            dtLedgerdate = new DateEdit();
            lygrpDiv.Children.Add(dtLedgerdate);

            lytgNarrationRec = new LayoutGroup { Orientation = Orientation.Vertical };

            lblNarrationRec = new LayoutItem();
            ccboNarrationcodeRec = new MyLookUp();
            ccboNarrationcodeRec.KeyDown += ccboNarrationcode_KeyDown;
            ccboNarrationcodeRec.SelectedIndexChanged += ccboNarrationcode_SelectedIndexChanged;
            AddItem(lytgNarrationRec, lblNarrationRec, ccboNarrationcodeRec);

            lblNarration1Rec = new LayoutItem();
            ctxtNarration1Rec = new TextEdit();
            AddItem(lytgNarrationRec, lblNarration1Rec, ctxtNarration1Rec);

            lblNarration2Rec = new LayoutItem();
            ctxtNarration2Rec = new TextEdit();
            AddItem(lytgNarrationRec, lblNarration2Rec, ctxtNarration2Rec);

            lblNarration3Rec = new LayoutItem();
            ctxtNarration3Rec = new TextEdit();
            AddItem(lytgNarrationRec, lblNarration3Rec, ctxtNarration3Rec);

            lblNarration4Rec = new LayoutItem();
            ctxtNarration4Rec = new TextEdit();
            AddItem(lytgNarrationRec, lblNarration4Rec, ctxtNarration4Rec);

            lygrpDiv.Children.Add(lytgNarrationRec);
            lyoutTop.Children.Add(lygrpDiv);

            LayoutRoot.Children.Add(lyoutTop);

            lyoutgrid = new LayoutGroup();
            grdImportData = new GridControl();
            grvwImportData = new EvraNex();
            grvwImportData.KeyDown += grvwImportData_keydown;
            grdImportData.View = grvwImportData;
            lyoutgrid.Children.Add(grdImportData);
            LayoutRoot.Children.Add(lyoutgrid);

            lyoutgrid2 = new LayoutGroup();
            grdEKYCData = new GridControl();
            grvwKYCData = new EvraNex();
            grdEKYCData.View = grvwKYCData;
            lyoutgrid2.Children.Add(grdEKYCData);
            LayoutRoot.Children.Add(lyoutgrid2);

            this.Content = LayoutRoot;
        }

        /// <summary>
        /// This holds the narration item the user picked, so that Matches can be used as a
        /// predicate over the narration list. Items match by CODE alone, so two entries with the
        /// same CODE both match.
        /// </summary>
        private sealed class NarrationCodeFilter
        {
            /// <summary>
            /// Public and writable: changing it between calls changes which items later calls
            /// match.
            /// </summary>
            public Model.getNarrationmaster ccbonarratonselecteditem;

            public NarrationCodeFilter()
            {
            }

            public bool Matches(Model.getNarrationmaster x)
            {
                // ccbonarratonselecteditem must be set before the first call; a null selection
                // throws here. CODE is compared with ==, which means string equality if CODE is a
                // string and value equality if it is a number.
                return x.CODE == this.ccbonarratonselecteditem.CODE;
            }
        }

        // Nested Types
        private sealed class VarMarginFileSaver
        {
            /// <summary>
            /// This must be assigned before Save runs, because Save reads Result from it without a
            /// check.
            /// </summary>
            public FenraTo.ImportProxy.FtodinvarCompletedEventArgs e;

            // Methods
            public VarMarginFileSaver()
            {
            }

            /// <summary>
            /// Called with the confirmation window's answer after loWebSrv_FtodinvarCompleted has
            /// stored the reply in e.
            /// </summary>
            public void Save(bool paraFlag)
            {
                // When the flag is false the method does nothing: no dialog, no file, no message.
                if (paraFlag)
                {
                    // The var margin reply carries its file in Result, while the other replies
                    // carry it in vFileDetail. Both must expose ZipStream and ZipName.
                    byte[] buffer = this.e.Result.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    // Unlike the other savers, this one offers the server's name unchanged, with
                    // no .dat rewriting.
                    dialog.DefaultFileName = this.e.Result.ZipName;
                    // ShowDialog returns a nullable bool, so only an explicit true counts as a
                    // confirmed save. Cancelling writes nothing and shows no message.
                    if (dialog.ShowDialog() == true)
                    {
                        // OpenFile opens the file the user picked. Closing the BinaryWriter also
                        // closes that stream, so the file is complete before it is unpacked.
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        // The saved archive is unpacked only when the user answers Ok to the
                        // message. Any other answer leaves just the zip on disk.
                        if (MessageHelper.Show("Var Margin file Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            // UnZipFileOpen gets the path the user chose, not the name the server
                            // sent.
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same save and unpack steps as the other savers, fed from a POA registration reply.
        /// </summary>
        private sealed class PoaRegistrationFileSaver
        {
            /// <summary>
            /// This must be assigned before Save runs, because Save reads vFileDetail from it
            /// without a check.
            /// </summary>
            public FenraTo.ImportProxy.getPOARegistrationCompletedEventArgs e;

            // Methods
            public PoaRegistrationFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    // The bytes are read before any dialog opens, so a reply without file details
                    // fails before the user sees anything.
                    byte[] buffer = this.e.vFileDetail.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    // Only this saver swaps ".dat" for ".zip" in the suggested name. "x.dat"
                    // becomes "x.zip" here, but "x" in the other savers. string.Replace is
                    // case-sensitive and replaces every match, so ".DAT" is left alone and
                    // "a.dat.dat" becomes "a.zip.zip".
                    dialog.DefaultFileName = this.e.vFileDetail.ZipName.Replace(".dat", ".zip");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        private sealed class RcbdlConversionFileSaver
        {
            /// <summary>
            /// Must be assigned before Save runs, because Save reads vFileDetail from it without a
            /// check.
            /// </summary>
            public FenraTo.ImportProxy.getRCBDLConversionCompletedEventArgs e;

            // Methods
            public RcbdlConversionFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    byte[] buffer = this.e.vFileDetail.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    // Every ".dat" is removed from the server's name, so "abc.dat" is offered as
                    // "abc". The dialog's DefaultExt is "*.Zip".
                    dialog.DefaultFileName = this.e.vFileDetail.ZipName.Replace(".dat", "");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        private sealed class NsePrnFileSaver
        {
            /// <summary>
            /// Must be assigned before Save runs, because Save reads vFileDetail from it without a
            /// check.
            /// </summary>
            public FenraTo.ImportProxy.getNSEPrnFileCompletedEventArgs e;

            // Methods
            public NsePrnFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    // The NSE PRN reply is saved the same way as the other conversions: the
                    // suggested name has ".dat" removed and the archive is unpacked after Ok.
                    byte[] buffer = this.e.vFileDetail.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    dialog.DefaultFileName = this.e.vFileDetail.ZipName.Replace(".dat", "");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as RcbdlConversionFileSaver, reading an ARBDL conversion reply.
        /// </summary>
        private sealed class ArbdlConversionFileSaver
        {
            /// <summary>
            /// Must be assigned before Save runs, because Save reads vFileDetail from it without a
            /// check.
            /// </summary>
            public FenraTo.ImportProxy.getARBDLConversionCompletedEventArgs e;

            // Methods
            public ArbdlConversionFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    byte[] buffer = this.e.vFileDetail.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    dialog.DefaultFileName = this.e.vFileDetail.ZipName.Replace(".dat", "");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        private sealed class NseSqOffConversionFileSaver
        {
            public ImportHairCut owner;
            /// <summary>
            /// Must be assigned before Save runs, because Save reads vFileDetail from it without a
            /// check.
            /// </summary>
            public FenraTo.ImportProxy.getNSESqOffConversionCompletedEventArgs e;

            // Methods
            public NseSqOffConversionFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    // The owner field plays no part in saving; only the reply in e is used.
                    byte[] buffer = this.e.vFileDetail.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    dialog.DefaultFileName = this.e.vFileDetail.ZipName.Replace(".dat", "");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        private sealed class ExtBankFileSaver
        {
            /// <summary>
            /// Must be assigned before Save runs, because Save reads vFileDetail from it without a
            /// check.
            /// </summary>
            public FenraTo.ImportProxy.getExtBankFileInterfaceCompletedEventArgs e;

            // Methods
            public ExtBankFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    // The external bank reply follows the same save and unpack steps. Its
                    // suggested name comes from vFileDetail.ZipName with ".dat" removed.
                    byte[] buffer = this.e.vFileDetail.ZipStream;
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    dialog.DefaultFileName = this.e.vFileDetail.ZipName.Replace(".dat", "");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        writer.Write(buffer);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// This saver takes the zip details directly rather than from a service reply, so any
        /// caller holding a clsZipFile can use it. vFileDetail must be set before Save is called.
        /// </summary>
        private sealed class ZipFileSaver
        {
            public Model.clsZipFile vFileDetail;

            // Methods
            public ZipFileSaver()
            {
            }

            public void Save(bool paraFlag)
            {
                if (paraFlag)
                {
                    SaveFileDialog dialog = new SaveFileDialog();
                    dialog.DefaultExt = "*.Zip";
                    dialog.Filter = "All files (*.Zip)|*.Zip";
                    // The name gets the same .dat removal as the conversion savers, so
                    // "report.dat" is offered as "report".
                    dialog.DefaultFileName = this.vFileDetail.ZipName.Replace(".dat", "");
                    if (dialog.ShowDialog() == true)
                    {
                        BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                        // The bytes are written exactly as received from the server, with no size
                        // check. An empty array gives an empty file.
                        writer.Write(this.vFileDetail.ZipStream);
                        writer.Close();
                        if (MessageHelper.Show("File Downloaded Successfully", "Download Completed", MsgBoxBtnType.Ok) == AppControls.ErrorWindow.Result.Ok)
                        {
                            DeCompressor.UnZipFileOpen(dialog.FileName);
                        }
                    }
                }
            }
        }
    }
}
