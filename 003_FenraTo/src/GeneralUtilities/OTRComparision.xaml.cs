/*
 * Reconciles an exchange OTR file against an LD OTR file for one settlement and exports an OTR
 * file built from the LD rows. On load, the control asks the settlement service for settlements
 * and keeps only NSE ones with group NN or TN. OkClick reads both picked files through readers
 * opened when each file was chosen, and keeps the rows of the selected settlement number. It then
 * sums LD total values per symbol, buy/sell and series against each exchange row, flagging
 * mismatches with NSTATE 1. Editing an LD value or moving the current row re-runs that matching.
 * Export first fetches the membership code, and its callback writes a header line plus the LD grid
 * rows.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Controls;

using AppControls;
using DevExpress.Xpf.Grid;

using FenraTo.QueryDataProxy;
using FenraTo.UtilityServiceProxy;

using FenraTo.LDErrorWriter;
using Microsoft.Win32;
using Model;
using DevExpress.Xpf.Editors;

namespace FenraTo.GeneralUtilities
{
    public partial class OTRComparision : BaseControl, IBaseControl
    {
        private QuanevoDataServiceClient objQuanevo = null;
        private UtilityServiceClient loUtility = null;

        /// <summary>
        /// Opened by btn1_Click and btn2_Click when a file is picked and only read, never reopened,
        /// by OkClick. A second OK without picking again therefore continues from wherever the
        /// previous read stopped.
        /// </summary>
        private StreamReader loExchStm = null;
        private StreamReader loLDStm = null;

        /// <summary>
        /// Filled in loUtility_getMemberShipCodeCompleted and used both in the export header line
        /// and in the suggested file name.
        /// </summary>
        private string lcMemberShipCode = string.Empty;
        /// <summary>
        /// Settlement date as yyyyMMdd text, set by ExportClick before the membership-code request
        /// so the callback can use it.
        /// </summary>
        private string lcSettleDate = string.Empty;
        private string lcFirstHeaderLine = string.Empty;

        private Microsoft.Win32.OpenFileDialog objOFD = null;
        private string OptionName = string.Empty;

        private string lcBooktype = string.Empty;
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        private string lcFileNm = string.Empty;
        private string lcExchFle = string.Empty;
        private string lcLDFile = string.Empty;

        /// <summary>
        /// Parsed exchange rows for the selected settlement. OkClick and the two grid handlers
        /// rewrite their computed columns NOURQUANTITY, NMINUSVALUE, NCONTRACT and NSTATE in place.
        /// </summary>
        private List<getOTRExchangeSC> _ExchOTR = null;
        /// <summary>
        /// Parsed LD rows; their NSTATE is set together with the matching exchange row, and the
        /// export header counts the rows whose NSTATE is not 1.
        /// </summary>
        private List<getOTRLdSC> _LdOTR = null;

        private SearchBox generateCol;
        private bool SortingFlag;

        private string p_Error = string.Empty;
        private string lcExchange = string.Empty;

        private List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Settlements returned by the service after the NSE NN/TN filter. NSelect marks the
        /// selection, and OkClick, ExportClick and the combo popup all take the first selected
        /// entry.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity;

        private List<getSettlementMaster> loRow = null;

        private List<ListContainer> mListContainer = null;

        private SaveFileDialog objSFD = null;
        private StringBuilder strBuilder = null;

        private List<string> lstFields = null;

        /// <summary>
        /// The order matters: grid columns must exist before OkClick binds rows, and the shortcut
        /// grid is filled after the settlement request has been sent.
        /// </summary>
        public OTRComparision(string OptionType)
        {
            InitializeComponent();
            OptionName = OptionType;
            ButtonFuncCall();
            GridColumnGenerator();
            _CurrActionControl = navCrud;
            // ExtraButton1 stays disabled until OkClick has parsed an exchange file with rows for
            // the selected settlement.
            navCrud.EnableButton(ButtonType.ExtraButton1, false);
            PageLoad();
            ShortCutBind();
            // Formatting today as dd/MM/yyyy and parsing it back with en-GB yields today's date at
            // midnight.
            dtxtTransactionDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        }

        #region Button Function Call
        private void ButtonFuncCall()
        {
            // Each navigation delegate runs its handler and returns true no matter what the
            // handler did.
            navCrud.ExportFunc = () => { ExportClick(); return true; };
            navCrud.OkFunc = () => { OkClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // The shortcut grid lists a single entry, Alt + O for Ok.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #region PageLoad
        private void PageLoad()
        {
            // Triples whatever width and height the control had when PageLoad runs.
            this.Width *= 3;
            this.Height *= 3;

            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            // The handler is detached again inside objQuanevo_getSettlementDetailsCompleted, so
            // each request gets exactly one callback.
            objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            // This request uses today's date, since the constructor sets the editor to today only afterwards.
            objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, DateTime.Today, "", true);
        }
        #endregion

        #region ExportClick
        private void ExportClick()
        {
            p_Error = string.Empty;
            loRow = new List<getSettlementMaster>();
            // Only the first selected settlement is used; an empty selection makes loRow[0] throw.
            loRow = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

            DateTime lcValDateTemp = loRow[0].OP_DATE;
            // The date text dd/MM/yyyy is cut into its year, month and day parts and joined as
            // yyyyMMdd. For example, day 07, month 04 and year YYYY become YYYY0407.
            lcSettleDate = lcValDateTemp.ToString("dd/MM/yyyy").Substring(6, 4) + lcValDateTemp.ToString("dd/MM/yyyy").Substring(3, 2) + lcValDateTemp.ToString("dd/MM/yyyy").Substring(0, 2);
            lcExchange = loRow[0].EXCHCODE;
            // IsLoading stays on until loUtility_getMemberShipCodeCompleted runs, and that
            // callback does the actual file writing.
            IsLoading = true;
            loUtility = ServiceFactory.CreateUtilityServiceClient();
            loUtility.getMemberShipCodeCompleted += new EventHandler<getMemberShipCodeCompletedEventArgs>(loUtility_getMemberShipCodeCompleted);
            loUtility.getMemberShipCodeAsync(lcExchange, p_Error, null);

        }
        #endregion

        #region Ok Click
        private void OkClick()
        {
            try
            {
                // These three checks only look at the text boxes. The data itself comes from
                // loExchStm and loLDStm, so typing a different path does not change what is read.
                if (string.IsNullOrWhiteSpace(cboExchangeBooktype.Text))
                {
                    MessageHelper.Show("No Exhange/BookType/Settlement Selected");
                    return;
                }
                if (string.IsNullOrWhiteSpace(txtExchangeOTRFile.Text))
                {
                    MessageHelper.Show("Exhange OTR File Name can not be left Empty");
                    return;
                }
                if (string.IsNullOrWhiteSpace(txtLdOTRFile.Text))
                {
                    MessageHelper.Show("LD OTR File name can not be left Empty");
                    return;
                }

                loRow = new List<getSettlementMaster>();
                loRow = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

                // VALLAN is the settlement number that both files' NSETTLE column must match.
                Int32 lnSettle = loRow[0].VALLAN;

                if (!string.IsNullOrWhiteSpace(txtExchangeOTRFile.Text.Trim()))
                {
                    StreamReader loStm = loExchStm;
                    // The first line is read and discarded as a header; if the file has no second
                    // line, parsing stops before any grid is bound.
                    string SReadLine = loStm.ReadLine();
                    SReadLine = loStm.ReadLine();
                    _ExchOTR = new List<getOTRExchangeSC>();
                    if (SReadLine == null)
                        return;

                    string cs = string.Empty;
                    do
                    {
                        // A single malformed line aborts the whole load with FileCheck's message,
                        // and the grid keeps whatever it showed before.
                        cs = FileCheck(SReadLine);
                        if (!string.IsNullOrWhiteSpace(cs))
                        {
                            MessageHelper.Show(cs);
                            return;
                        }
                        var splitValue = SReadLine.Split(new string[] { "," }, StringSplitOptions.None);

                        // Blank quantity or value fields become 0. NMINUSVALUE starts as the
                        // negated exchange value, so an exchange row with no LD match shows, for
                        // example, -250 for an exchange value of 250.
                        _ExchOTR.Add(new getOTRExchangeSC
                        {
                            CRECTYPE = splitValue[0],
                            CBUYSELL = splitValue[1],
                            CST = splitValue[2],
                            NSETTLE = Convert.ToInt32(splitValue[3]),
                            CSYMBOL = splitValue[4],
                            CSERIES = splitValue[5],
                            CCUSTCODE = splitValue[6],
                            NQUANTITY = Convert.ToDouble(string.IsNullOrWhiteSpace(splitValue[7].Trim()) ? "0" : splitValue[7]),
                            NOURQUANTITY = Convert.ToDouble(0),
                            NEXCHVALUE = Convert.ToDouble(string.IsNullOrWhiteSpace(splitValue[8].Trim()) ? "0" : splitValue[8]),
                            NMINUSVALUE = (0 - Convert.ToDouble(string.IsNullOrWhiteSpace(splitValue[8].Trim()) ? "0" : splitValue[8])),
                            NSTATE = 0,
                        });

                        SReadLine = loStm.ReadLine();
                    } while (!string.IsNullOrWhiteSpace(SReadLine));

                    // Keeps only record type "10" rows of the selected settlement. A line such as
                    // 10,B,...,123,... survives only when VALLAN is 123.
                    _ExchOTR = _ExchOTR.Where(x => x.NSETTLE == lnSettle && x.CRECTYPE == "10").ToList();

                    if (_ExchOTR.Count > 0)
                        grdExchData.ItemsSource = _ExchOTR;
                    else
                    {
                        MessageHelper.Show("Exchange File contains Incorrect Settlement Number");
                        return;
                    }
                    navCrud.EnableButton(ButtonType.ExtraButton1, true);
                }

                if (!string.IsNullOrWhiteSpace(txtLdOTRFile.Text.Trim()))
                {
                    StreamReader loStm = loLDStm;
                    string SReadLine = loStm.ReadLine();
                    // Same header skip as the exchange file; here FileCheck2 validates each line,
                    // and fields 0 to 10 are mapped.
                    SReadLine = loStm.ReadLine();
                    _LdOTR = new List<getOTRLdSC>();
                    if (SReadLine == null)
                        return;

                    string cs = string.Empty;
                    do
                    {
                        cs = FileCheck2(SReadLine);
                        if (!string.IsNullOrWhiteSpace(cs))
                        {
                            MessageHelper.Show(cs);
                            return;
                        }
                        var splitValue = SReadLine.Split(new string[] { "," }, StringSplitOptions.None);

                        _LdOTR.Add(new getOTRLdSC
                        {
                            CRECTYPE = splitValue[0],
                            CBUYSELL = splitValue[1],
                            CST = splitValue[2],
                            NSETTLE = Convert.ToInt32(splitValue[3]),
                            CSYMBOL = splitValue[4],
                            CSERIES = splitValue[5],
                            CCUSTCODE = splitValue[6],
                            NQUANTITY = Convert.ToDouble(string.IsNullOrWhiteSpace(splitValue[7].Trim()) ? "0" : splitValue[7]),
                            NTOTALVLAUE = Convert.ToDouble(string.IsNullOrWhiteSpace(splitValue[8].Trim()) ? "0" : splitValue[8]),
                            CPARTCODE = splitValue[9],
                            NCONTRACT = Convert.ToInt32(string.IsNullOrWhiteSpace(splitValue[10].Trim()) ? "0" : splitValue[10]),
                            NSTATE = 0,
                        });

                        SReadLine = loStm.ReadLine();
                    } while (!string.IsNullOrWhiteSpace(SReadLine));

                    // LD rows are filtered by settlement only, without a record-type test.
                    _LdOTR = _LdOTR.Where(x => x.NSETTLE == lnSettle).ToList();

                    if (_LdOTR.Count > 0)
                    {
                        grdLdData.ItemsSource = _LdOTR;
                        // Total Value is the only LD column made editable; edits to it re-run
                        // matching through grvwLdData_CellValueChanged.
                        grdLdData.Columns["NTOTALVLAUE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                    else
                    {
                        MessageHelper.Show("Ld File contains Incorrect Settlement Number");
                        return;
                    }

                    // Each exchange row gathers every LD row with the same symbol, buy/sell and
                    // series. Several LD rows can feed one exchange row.
                    foreach (var item in _ExchOTR)
                    {
                        var GetItem = _LdOTR.Where(x => x.CSYMBOL == item.CSYMBOL && x.CBUYSELL == item.CBUYSELL && x.CSERIES == item.CSERIES).ToList();
                        if (GetItem != null && GetItem.Count > 0)
                        {
                            // NOURQUANTITY holds the sum of LD total values, not quantities. For
                            // example, LD values 100.004 and 50 sum to 150.004.
                            item.NOURQUANTITY = GetItem.Sum(z => z.NTOTALVLAUE);
                            item.NMINUSVALUE = item.NOURQUANTITY - item.NEXCHVALUE;
                            // The contract number is taken from the first matching LD row only.
                            item.NCONTRACT = GetItem[0].NCONTRACT;
                            // The sum is rounded to 2 decimals before the exact compare. For
                            // example, 150.004 rounds to 150.00 and equals an exchange value of
                            // 150, so nothing is flagged; against 150.5 the row and its LD rows
                            // get NSTATE 1. States are never reset to 0 here because freshly
                            // parsed rows start at 0.
                            if (Math.Round(item.NOURQUANTITY, 2) != item.NEXCHVALUE)
                            {
                                GetItem.ForEach(y=>y.NSTATE = 1);
                                item.NSTATE = 1;
                            }
                        }
                    }

                    // Setting ItemsSource to null and back makes both grids re-read the rows whose
                    // values were changed in place.
                    grdLdData.ItemsSource = null;
                    grdLdData.ItemsSource = _LdOTR;
                    grdExchData.ItemsSource = null;
                    grdExchData.ItemsSource = _ExchOTR;
                }
            }
            catch (Exception ex)
            {
                // Any parse failure, such as a non-numeric settlement or value field, lands here
                // and is only written to the error log.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }
        #endregion

        #region Grid  Column Generator
        /// <summary>
        /// Each pipe-delimited string lists one value per column, position by position, so all six
        /// strings must have the same number of entries. SearchBox.Generate builds the grid columns
        /// from them.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdExchData.Columns.Clear();
                // The exchange grid has 13 columns, and NCONTRACT and NSTATE are hidden.
                FieldHeader = "Rec. Type|B/S|ST|Settle #|Symbol|Series|Custodian Code|Quantity|Our Value|Exchange Value|Our Value - Exchange Value|Contract #|NSTATE";
                FieldName = "CRECTYPE|CBUYSELL|CST|NSETTLE|CSYMBOL|CSERIES|CCUSTCODE|NQUANTITY|NOURQUANTITY|NEXCHVALUE|NMINUSVALUE|NCONTRACT|NSTATE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                ColumnWidth = "60|60|60|100|180|70|120|100|100|100|160|100|50";
                DataType = "C|C|C|C|C|C|C|C|N2|N2|N2|C|N";
                ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdExchData, "", false, "Exchange OTR File|", "0|");
                }

                grdLdData.Columns.Clear();
                // The LD grid has 12 columns with NSTATE last and hidden. The export loop writes
                // every column except the last one, so NSTATE must stay at the end.
                FieldHeader = "Rec. Type|B/S|ST|Settle #|Symbol|Series|Custodian Code|Quantity|Total Value|Participant Code|Contract #|NSTATE";
                FieldName = "CRECTYPE|CBUYSELL|CST|NSETTLE|CSYMBOL|CSERIES|CCUSTCODE|NQUANTITY|NTOTALVLAUE|CPARTCODE|NCONTRACT|NSTATE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                ColumnWidth = "60|60|60|100|180|70|120|100|100|190|100|50";
                DataType = "C|C|C|N|C|C|C|N|N2|C|N|N";
                ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdLdData, "", false, "LD OTR File|", "0|");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
                return;
            }
        }
        #endregion

        #region File Check
        /// <summary>
        /// Returns an empty string for an acceptable line or an error message otherwise. A line
        /// needs at least one comma and exactly 12 comma-separated fields, i.e. 11 commas; "a,b"
        /// yields 2 fields and is rejected.
        /// </summary>
        private string FileCheck(string ReadLine)
        {
            if (ReadLine.IndexOf(",") < 0)
                return "Not a valid File";
            else
            {
                var splitValue = ReadLine.Split(new string[] { "," }, StringSplitOptions.None);
                if (splitValue.Length != 12)
                    return "File is not in Correct Type";
            }
            return "";
        }
        /// <summary>
        /// Applies the same comma and 12-field rule to LD lines.
        /// </summary>
        private string FileCheck2(string ReadLine)
        {
            if (ReadLine.IndexOf(",") < 0)
                return "Not a valid File";
            else
            {
                var splitValue = ReadLine.Split(new string[] { "," }, StringSplitOptions.None);
                if (splitValue.Length != 12)
                    return "File is not in Correct Type";
            }
            return "";
        }
        #endregion

        private void btn1_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            lcFileNm = string.Empty;
            lcExchFle = string.Empty;
            objOFD = new Microsoft.Win32.OpenFileDialog();
            objOFD.Multiselect = false;
            objOFD.Filter = "All files (*.*)|*.*";
            if (objOFD.ShowDialog() == true)
            {
                lcFileNm = objOFD.FileName.Trim();
                txtExchangeOTRFile.Text = lcFileNm;
                // The reader is opened right away and held until OkClick consumes it.
                loExchStm = new System.IO.StreamReader(objOFD.OpenFile());
            }
        }

        private void btn2_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            lcFileNm = string.Empty;
            lcLDFile = string.Empty;
            objOFD = new Microsoft.Win32.OpenFileDialog();
            objOFD.Multiselect = false;
            objOFD.Filter = "All files (*.*)|*.*";
            if (objOFD.ShowDialog() == true)
            {
                lcFileNm = objOFD.FileName.Trim();
                txtLdOTRFile.Text = lcFileNm;
                // The LD reader is likewise opened at pick time and stored in loLDStm for OkClick.
                loLDStm = new System.IO.StreamReader(objOFD.OpenFile());
            }
        }

        private void grdExchData_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (grdLdData.ItemsSource == null)
                return;
            // Recomputing happens only when the new current item is an LD row; any other item
            // leaves both grids untouched.
            getOTRLdSC SelectedItem = e.NewItem as getOTRLdSC;
            if (SelectedItem != null)
            {
                var GridView = (List<getOTRLdSC>)grdLdData.ItemsSource;
                List<getOTRExchangeSC> ws = (List<getOTRExchangeSC>)grdExchData.ItemsSource;
                foreach (var item in ws)
                {
                    // Same matching as in OkClick, but states are reset to 0 when the rounded sum
                    // agrees. An LD row matched by several exchange rows ends up with the state of
                    // the last one processed.
                    var GetItem = GridView.Where(x => x.CSYMBOL == item.CSYMBOL && x.CBUYSELL == item.CBUYSELL && x.CSERIES == item.CSERIES).ToList();
                    if (GetItem != null && GetItem.Count > 0)
                    {
                        item.NOURQUANTITY = GetItem.Sum(z => z.NTOTALVLAUE);
                        item.NMINUSVALUE = item.NOURQUANTITY - item.NEXCHVALUE;
                        item.NCONTRACT = GetItem[0].NCONTRACT;

                        if (Math.Round(item.NOURQUANTITY, 2) != item.NEXCHVALUE)
                        {
                            GetItem.ForEach(y => y.NSTATE = 1);
                            item.NSTATE = 1;
                        }
                        else
                        {
                            GetItem.ForEach(y => y.NSTATE = 0);
                            item.NSTATE = 0;
                        }
                    }
                }

                grdLdData.ItemsSource = null;
                grdLdData.ItemsSource = GridView;
                grdExchData.ItemsSource = null;
                grdExchData.ItemsSource = ws;
            }
        }

        private void grvwLdData_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (grdLdData.ItemsSource == null)
                return;
            // Runs after an LD Total Value edit and uses the edited values from the bound list.
            var GridView = (List<getOTRLdSC>)grdLdData.ItemsSource;
            List<getOTRExchangeSC> ws = (List<getOTRExchangeSC>)grdExchData.ItemsSource;
            foreach (var item in ws)
            {
                var GetItem = GridView.Where(x => x.CSYMBOL == item.CSYMBOL && x.CBUYSELL == item.CBUYSELL && x.CSERIES == item.CSERIES).ToList();
                if (GetItem != null && GetItem.Count > 0)
                {
                    item.NOURQUANTITY = GetItem.Sum(z => z.NTOTALVLAUE);
                    item.NMINUSVALUE = item.NOURQUANTITY - item.NEXCHVALUE;
                    item.NCONTRACT = GetItem[0].NCONTRACT;

                    // This compare uses the unrounded sum. For example, 150.004 against 150 is
                    // flagged here, whereas OkClick's rounded compare would leave it at 0.
                    if (item.NOURQUANTITY != item.NEXCHVALUE)
                    {
                        GetItem.ForEach(y => y.NSTATE = 1);
                        item.NSTATE = 1;
                    }
                    else
                    {
                        GetItem.ForEach(y => y.NSTATE = 0);
                        item.NSTATE = 0;
                    }
                }
            }

            grdLdData.ItemsSource = null;
            grdLdData.ItemsSource = GridView;
            grdExchData.ItemsSource = null;
            grdExchData.ItemsSource = ws;
        }

        /// <summary>
        /// Dispose shows this handler attached to the editor's Validate event; it acts only when
        /// validation was triggered by losing focus.
        /// </summary>
        private void dtxtTransactionDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                DateTime lcValDateTemp = DateTime.ParseExact(Convert.ToString(dtxtTransactionDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                // A new client is created for each date change, and the callback detaches its
                // handler. The false argument means errors are reported rather than skipped
                // silently.
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtxtTransactionDate.DateTime, "", false);
            }
        }

        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            loRow = new List<getSettlementMaster>();
            // The combo works on NSelect flags, and the text shows the first selected entry as
            // EXCHCODE;GROUPCODE;VALLAN, for example NSE;NN;123.
            loRow = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (loRow != null && loRow.Count > 0)
            {
                cboExchangeBooktype.Text = loRow[0].EXCHCODE + ";" + loRow[0].GROUPCODE + ";" + loRow[0].VALLAN;
                lcBooktype = loRow[0].GROUPNAME;
            }
        }

        #region Called WCF Service CallBack
        private void loUtility_getMemberShipCodeCompleted(object sender, getMemberShipCodeCompletedEventArgs e)
        {
            // Detaching here means a later ExportClick, which creates a new client, gets exactly
            // one callback.
            loUtility.getMemberShipCodeCompleted -= new EventHandler<getMemberShipCodeCompletedEventArgs>(loUtility_getMemberShipCodeCompleted);
            IsLoading = false;
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                var loGetDetailsEntity = DeCompressor.Execute<List<tblld>>(mListContainer[0].ListItem);
                // The membership code is the trimmed Str1 of the first returned item.
                lcMemberShipCode = loGetDetailsEntity[0].Str1.Trim();

                // Needs _LdOTR, which only exists after OkClick has loaded an LD file.
                int lnTotRecord = _LdOTR.Where(x => x.NSTATE != 1).Count();
                // The header line is 01,OTR,M, then the membership code, the yyyyMMdd settle date
                // and 01, followed by the count padded to six digits. For example, 42 rows give
                // 000042.
                lcFirstHeaderLine = "01,OTR,M" + "," + lcMemberShipCode + "," + lcSettleDate + ",01,"+ Convert.ToString(lnTotRecord).Trim().PadLeft(6,'0');

                objSFD = new SaveFileDialog();
                objSFD.DefaultExt = "*.N01";
                objSFD.Filter = "OTR File (*.N01)|*.N01";
                // The suggested name is membership code, _OT, settle date and the .N01 extension.
                objSFD.FileName = lcMemberShipCode + "_OT" + lcSettleDate.Trim() + ".N01";
                objSFD.FilterIndex = 1;

                if (objSFD.ShowDialog() == true)
                {
                    strBuilder = new StringBuilder();
                    if (grdExchData.ItemsSource == null)
                    {
                        return;
                    }
                    strBuilder.AppendLine(lcFirstHeaderLine);
                    lstFields = new List<string>();
                    // Iterates the LD grid's visible rows, so rows hidden by grid filtering are
                    // not written.
                    for (int i = 0; i <= grdLdData.VisibleRowCount - 1; i++)
                    {
                        lstFields.Clear();
                        // Stops one column short of the end, skipping the final NSTATE column;
                        // each row becomes its cell values joined by commas.
                        for (int j = 0; j <= grdLdData.Columns.Count - 2; j++)
                        {
                            string loData = grdLdData.GetCellValue(i, grdLdData.Columns[j]).ToString();
                            lstFields.Add(loData);
                        }
                        if (lstFields.Count() > 0)
                            strBuilder.AppendLine(string.Join(",", lstFields));
                    }
                    var fs = new StreamWriter(objSFD.OpenFile());
                    fs.Write(strBuilder.ToString());
                    fs.Close();
                    var loResult = AppControls.MessageHelper.Show("File Exported Successfully", "Export", AppControls.MsgBoxBtnType.Ok);
                    // Opens the saved file only when the message box returns Open.
                    if (loResult == AppControls.ErrorWindow.Result.Open)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);
                }
            }
        }

        #endregion

        #region objQuanevo_getSettlementDetailsCompleted
        private void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            IsLoading = false;
            try
            {
                // Returns without touching the combo when the user state is true and an error
                // occurred, which is the initial load from PageLoad.
                if (e.UserState != null && (bool)e.UserState && e.Error != null)
                {
                    return;
                }
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettlementEntity))
                {
                    // Every settlement is marked selected before filtering, so until the user
                    // changes the combo, the first NSE NN/TN entry is the one OkClick and
                    // ExportClick use.
                    if (_listSettlementEntity.Count > 0) foreach (getSettlementMaster item in _listSettlementEntity) item.NSelect = true;
                    // Keeps settlements whose trimmed exchange code is NSE and whose group code is
                    // exactly NN or TN.
                    _listSettlementEntity = _listSettlementEntity.Where(x => x.EXCHCODE.Trim() == "NSE" && (x.GROUPCODE == "NN" || x.GROUPCODE == "TN")).ToList();

                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    if (_listSettlementEntity != null && _listSettlementEntity.Count > 0) cboExchangeBooktype.Text = _listSettlementEntity[0].EXCHCODE + ";" + _listSettlementEntity[0].GROUPCODE + ";" + _listSettlementEntity[0].VALLAN;
                }
                else
                {
                    // On a service or unpacking failure, the combo is emptied, so OkClick's
                    // empty-text check stops processing.
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }
        #endregion

        #region GetTitle
        public string GetTitle()
        {
            // This title is returned for every OptionType passed to the constructor.
            return "Exchange and Our OTR Reconciliation";
        }
        #endregion

        #region DefaultFocusableControl
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focus goes first to the transaction date editor, whose lost-focus validation reloads
            // settlements.
            get { return this.dtxtTransactionDate; }
        }
        #endregion

        #region Dispose
        public void Dispose()
        {
            // Each client is aborted and its completion handler detached, so the client no longer
            // references this control.
            if (loUtility != null)
            {
                loUtility.Abort();
                loUtility.getMemberShipCodeCompleted -= new EventHandler<getMemberShipCodeCompletedEventArgs>(loUtility_getMemberShipCodeCompleted);
                loUtility = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo = null;
            }

            _listSettlementEntity = null;
            _ExchOTR = null;
            _LdOTR = null;
            lstShortcutInfo = null;
            loRow = null;
            mListContainer = null;
            lstFields = null;
            cboExchangeBooktype.ItemsSource = null;
            grdExchData.ItemsSource = null;

            lcBooktype = null;
            lcFirstHeaderLine = null;
            lcMemberShipCode = null;
            lcSettleDate = null;
            OptionName = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            lcFileNm = null;
            lcExchFle = null;
            lcLDFile = null;

            // Removes the UI event handlers before the controls themselves are set to null below.
            btnExchFile.Click -= new System.Windows.RoutedEventHandler(btn1_Click);
            btnLdFile.Click -= new System.Windows.RoutedEventHandler(btn2_Click);
            grdExchData.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdExchData_CurrentItemChanged);
            grvwLdData.CellValueChanged -= new CellValueChangedEventHandler(grvwLdData_CellValueChanged);
            dtxtTransactionDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtxtTransactionDate_LostFocus);
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);

            loExchStm = null;
            loLDStm = null;
            objOFD = null;
            objSFD = null;
            strBuilder = null;
            btnExchFile = null;
            btnLdFile = null;
            cboExchangeBooktype = null;
            dtxtTransactionDate = null;
            grdExchData = null;
            grdLdData = null;
            grvwExchData = null;
            grvwLdData = null;
            lblexchandbooktype = null;
            lygrpDate = null;
            lyoutExchgrid = null;
            lyoutgrid = null;
            lyoutTop = null;
            lyoutTop2 = null;
            lytgRcbdl = null;
            lyTransDate = null;
            navCrud = null;
            txtExchangeOTRFile = null;
            txtLdOTRFile = null;
            generateCol = null;

            _CurrCRUDControl = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion
    }
}
