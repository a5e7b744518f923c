/*
 * Runs a WPF screen that records physical share in/out details against a settlement. The
 * transaction date loads settlements, a chosen settlement is resolved to an exchange code and
 * checked, and the share I/O date must fall within that settlement's dates. Scrip, received-from
 * client, given-to client and broker codes are confirmed by asynchronous master-service lookups,
 * and each lookup caches the last accepted code so an unchanged value is not queried again.
 * Opening the second tab loads scrip-wise data and seeds the distinctive-numbers grid, whose rows
 * are checked as focus moves between columns. Save validates, asks for confirmation and sends the
 * rows with the bound param object, and Dispose unhooks the handlers and aborts the proxies.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Linq;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using AppControls;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using System.Windows.Threading;
using FenraTo.MasterProxy;
using System.Reflection;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;


namespace FenraTo.DayToDay.DematShInOutward
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class InsertShareIOdetails : BaseControl
    {
        /// <summary>
        /// Reads and writes LayoutRoot.DataContext, so every value the form edits through bindings
        /// lives in this one object. Assigning a new instance, as ClearData and the save completion
        /// do, rebinds the whole form in one step. The getter uses an "as" cast, so it yields null
        /// when the DataContext holds some other type. After Dispose has set LayoutRoot to null,
        /// any access throws.
        /// </summary>
        private modInsertShareIOdetailsparam param
        {
            get { return this.LayoutRoot.DataContext as modInsertShareIOdetailsparam; }
            set { this.LayoutRoot.DataContext = value; }
        }
        
        /// <summary>
        /// Rows for the shortcut-key help grid, built once by ShortCutBind. The three strings in
        /// each row are the label, the key chord and the description.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
   

        /// <summary>
        /// msg2 holds the answer to Save's confirmation prompt and msg holds the answer to
        /// ClearData's prompt. Both are only read straight after the prompt that sets them.
        /// </summary>
        ErrorWindow.Result msg2, msg;
        /// <summary>
        /// The constructor sets the order of setup. The param object is created first so that
        /// bindings and later handlers never see a null DataContext. It seeds both dates with
        /// today. The combos are filled and the toolbar delegates wired before the grid handlers
        /// are attached.
        /// </summary>
        public InsertShareIOdetails()
        {
            InitializeComponent();
            param = new modInsertShareIOdetailsparam()
            {
                Trasdt = System.DateTime.Today,
                Sharedt = System.DateTime.Today
            };
            
            _CurrActionControl = btnbasic;
            FillAllCombo();
            CrudNavigation();
            ShortCutBind();
            viwDistinctiveDet.PreviewKeyPressed += new EventHandler<AppControls.PreviewKeyPressedArgs>(viwDistinctiveDet_PreviewKeyPressed);
            viwDistinctiveDet.FocusedColumnChanged += viwDistinctiveDet_FocusedColumnChanged;
            viwDistinctiveDet.CellValueChanged +=viwDistinctiveDet_CellValueChanged;
            viwDistinctiveDet.ShowingEditor += viwDistinctiveDet_ShowingEditor;
            // Save stays disabled until a scrip code is accepted. scripvalidcd and
            // mSearchBox_SearchDone are what turn it back on.
            btnbasic.EnableButton(ButtonType.Save, false);
            // The header entry fields stay locked until the demat-details refresh returns rows.
            // That completion handler is the one that enables them.
            EnableDisableCntrls(false);
            this.Loaded += InsertShareIOdetails_Loaded;
        }
        /// <summary>
        /// Runs on Loaded, after the combos already have their ItemsSource from FillAllCombo. Every
        /// check, entry and repeat criterion therefore starts out selected. This in turn means the
        /// delivery check, the T.D. date check and all the repeat options are active by default.
        /// </summary>
        void InsertShareIOdetails_Loaded(object sender, RoutedEventArgs e)
        {
              cmbChkCritria.SelectAllItems();
                cmbEntrCritria.SelectAllItems();
                    cmbRepeatCritria.SelectAllItems();
        }

        /// <summary>
        /// Decides whether the Folio and IntroCode cells may open an editor. When the matching
        /// entry criterion ("Folio Number" or "Introducing Member") is absent from
        /// param.cmbEntrCritria, the editor is cancelled and the event marked handled. Negative row
        /// handles are ignored before anything else runs.
        /// </summary>
        void viwDistinctiveDet_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
          if (e.RowHandle < 0) return;
            // The handler is unhooked for the rest of its body and rehooked at the end. Any
            // ShowingEditor raised while the column settings change is therefore not handled by
            // it.
            viwDistinctiveDet.ShowingEditor -= viwDistinctiveDet_ShowingEditor;
            if (e.Row != null)
            {
                var Col = e.Column;
                var RD = e.Row as Model.DistinctiveNumbrs;
                if (Col.FieldName == "Folio")
                {
                    if (!param.cmbEntrCritria.Contains("Folio Number"))
                    {
                        this.gFolio.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        e.Cancel = true; e.Handled = true;
                    }                    
                }
                else if (Col.FieldName == "IntroCode")
                {
                    if (!param.cmbEntrCritria.Contains("Introducing Member"))
                    {
                        this.gIntroCd.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        e.Cancel = true; e.Handled = true;
                    }                        
                }                
                
            }
            viwDistinctiveDet.ShowingEditor += viwDistinctiveDet_ShowingEditor;
        }

        void viwDistinctiveDet_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {

        }        

        /// <summary>
        /// Does the per-cell checks as the user tabs across a row of the distinctive-numbers grid.
        /// The focused row handle is used directly as an index into listDistinctiveDet, so grid
        /// rows must stay in list order. Only the first matching branch of the if/else chain runs.
        /// The branches are: leaving TDdate, Qty to StartDist, StartDist to EndDist, entering
        /// Folio, and entering IntroCode.
        /// </summary>
        void viwDistinctiveDet_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            
            // The handler is detached while it runs and reattached at the end. Column edits it
            // makes, or focus changes caused by the messages it shows, are therefore not handled
            // by it again.
            viwDistinctiveDet.FocusedColumnChanged -= viwDistinctiveDet_FocusedColumnChanged;
            int rowHndl = grdDistinctiveDet.View.FocusedRowHandle;
                // This branch only acts when the TD date column is locked, which
                // _proxyday_getScripwisedetailsCompleted does for transaction types D, G and P.
                // The date check runs only when "Check T.D. Date" is selected. It compares the
                // row's TD date with param.BKDate, which the scrip-wise load fills.
                if (e.OldColumn.FieldName == "TDdate" && e.Source.FocusedRowData.Row != null)
                {
                if (this.gTdDate.AllowEditing == DevExpress.Utils.DefaultBoolean.False)
                    {
                    // Quantity is made editable first and is locked again when the TD date passes
                    // or the check is not selected. If the TD date is earlier than BKDate, the
                    // message is shown and quantity stays editable.
                    this.gqty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    if (param.cmbCheckCritria.Contains("Check T.D. Date"))
                    {
                        if (listDistinctiveDet[rowHndl].TDdate.Value.Date < param.BKDate.Value.Date)
                        {
                            MessageHelper.Show("Td is out of Date", "Td Date Problem", grdDistinctiveDet,
                                grdDistinctiveDet.Columns["TDdate"]);
                        }
                        else
                            this.gqty.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                    else
                        this.gqty.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                }

                else if (e.OldColumn.FieldName == "Qty" && e.Source.FocusedRowData.Row != null && e.NewColumn.FieldName == "StartDist")
                {
                    // Sums Qty over all visible rows using nullable arithmetic. A single row with
                    // no Qty makes the total null, and every comparison against a null total is
                    // false. Example: rows of 100 and 100 give a total of 200.
                    double? tmpQtyalloc = 0;
                for (int i = 0; i < grdDistinctiveDet.VisibleRowCount; i++)
                    tmpQtyalloc = tmpQtyalloc + (double?)grdDistinctiveDet.GetCellValue(i, "Qty");


                //To check StartDist cell on FocusChanging starts

                    this.gStartDist.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
				// The checks run in order: missing or non-positive, then over the allocation, then
				// over the market lot. Example with param.Qty 500 and MrktLot 100: a row Qty of
				// 100 with a total of 200 passes all three. A row Qty of 150 fails the market-lot
				// check. A total of 600 fails the allocation check.
				if (!listDistinctiveDet[rowHndl].Qty.HasValue || listDistinctiveDet[rowHndl].Qty <= 0)
                {
					MessageHelper.Show("Quantity cannot be Less than or Equal to Zero", "Quantity Problem", grdDistinctiveDet,
						grdDistinctiveDet.Columns["Qty"]);
                }
                else if (listDistinctiveDet[rowHndl].Qty > param.Qty || tmpQtyalloc > param.Qty)
                {
					MessageHelper.Show("Quantity entered cannot be greater than Quantity to be allocated", "Quantity Problem", grdDistinctiveDet,
						grdDistinctiveDet.Columns["Qty"]);
					}
                else if (listDistinctiveDet[rowHndl].Qty > param.MrktLot)
                {
					MessageHelper.Show("Quantity cannot be greater than Market Lot", "Quantity Problem", grdDistinctiveDet,
						grdDistinctiveDet.Columns["Qty"]);
				}
                else
                {
					// On success the running total is stored and StartDist is locked. EndDist is
					// derived as StartDist + Qty - 1. Example: StartDist 1001 with Qty 100 gives
					// EndDist 1100. If StartDist is still empty, EndDist becomes null.
					param.Qtyallocated = tmpQtyalloc;
                    this.gStartDist.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        listDistinctiveDet[rowHndl].EndDist = listDistinctiveDet[rowHndl].StartDist +
                            listDistinctiveDet[rowHndl].Qty - 1;
                }
					//To check StartDist cell on FocusChanging ends					
				}

                else if (e.OldColumn.FieldName == "StartDist" && e.Source.FocusedRowData.Row != null && e.NewColumn.FieldName == "EndDist")
                {
                    // The certificate column is made editable first and stays editable if
                    // StartDist is missing or not positive. On success, the IntroCode, Folio and
                    // Certificate columns are locked. EndDist is recomputed from the current
                    // StartDist and Qty using the same formula as the quantity branch.
                    this.gCertifcte.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                     if (!listDistinctiveDet[rowHndl].StartDist.HasValue || listDistinctiveDet[rowHndl].StartDist <= 0)
                        {
                            MessageHelper.Show("Shares Distinctive Nos. should be greater than Zero", "Distinctive Nos.", grdDistinctiveDet,
                            grdDistinctiveDet.Columns["StartDist"]);
                        }
                        else
                        {
                            this.gIntroCd.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            this.gFolio.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            this.gCertifcte.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            listDistinctiveDet[rowHndl].EndDist = listDistinctiveDet[rowHndl].StartDist +
                                listDistinctiveDet[rowHndl].Qty - 1;
                        }
                    

                    
                }

                else if (e.Source.FocusedRowData.Row != null && e.NewColumn.FieldName == "Folio")
                {
                    // On entering the Folio column, editing is allowed when "Folio Number" is
                    // absent from the entry criteria and blocked when it is present. The next
                    // branch applies the same rule to IntroCode with "Introducing Member".
                    if (!param.cmbEntrCritria.Contains("Folio Number"))
                        this.gFolio.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    else
                        this.gFolio.AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                }

                else if (e.Source.FocusedRowData.Row != null && e.NewColumn.FieldName == "IntroCode")
                {
                    if (!param.cmbEntrCritria.Contains("Introducing Member"))
                        this.gIntroCd.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    else
                        this.gIntroCd.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }

            viwDistinctiveDet.FocusedColumnChanged += viwDistinctiveDet_FocusedColumnChanged;
         }

        /// <summary>
        /// Builds the shortcut help rows and hands them to ShortcutKeyInfo.FillGrid. The key chords
        /// listed here are only display text; the toolbar actions themselves are wired in
        /// CrudNavigation.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data",STr4="SHAREINSERT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });   
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });  
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });  
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        /// <summary>
        /// Called through btnbasic.InfoFunc. Setting ShowShortcutKeyInfo displays the grid filled
        /// by ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Settlements from the last settlement-master call. leExchBookType_SelectedIndexChanged
        /// indexes this list with the combo's SelectedIndex, so it must stay the same list, in the
        /// same order, as the combo's ItemsSource.
        /// </summary>
        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();

        /// <summary>
        /// A reusable builder for combo sources. FillAllCombo creates a fresh instance before
        /// filling each later combo, so every combo keeps its own item list.
        /// </summary>
        ComboBoxSource fillsegment = new ComboBoxSource();

        // Validation      
        private bool MyValidation()
        {
            //Various Master Code validations
            if (string.IsNullOrWhiteSpace(param.Code)||string.IsNullOrWhiteSpace(param.CName))
            {
                // MyValidation checks, in order: scrip code and name, received-from client,
                // given-to client, the two broker pairs, that the grid is not empty, and then
                // every grid row. The first failure shows a message anchored to the offending
                // control and returns false. Save runs the service call only when this returns
                // true.
                MessageHelper.Show("Scrip Code/Scrip Name cannot be left empty", "No Scrip Code",
                    txtScripCd);
                return false;
			}
			else if (string.IsNullOrWhiteSpace(param.SecondCode)||string.IsNullOrWhiteSpace(param.CName2))
            {
										MessageHelper.Show("Client Code/Client Name cannot be left empty", "No Client Code",
										   txtReceivedfrm);
										return false;
            }
			else if (string.IsNullOrWhiteSpace(param.ThirdCode)||string.IsNullOrWhiteSpace(param.CName3))
			{
				MessageHelper.Show("Client Code/Client Name cannot be left empty", "No Client Code",
						   txtgvnto);
				return false;
			}
			else if (!String.IsNullOrWhiteSpace(param.SecondCode) && txtBrokcd1.IsEnabled
				&& (String.IsNullOrWhiteSpace(param.BrokCode) || String.IsNullOrWhiteSpace(param.BrokName)))
            {
                // Broker code and name are required only while their text box is enabled.
                // ClientvalidFun enables those boxes for client records whose Code starts with
                // "Br-" when the matching "Received Broker" or "Given To Broker" criterion is
                // selected.
                MessageHelper.Show("Broker Code/Broker Name cannot be left empty", "No Broker Code", 
                    txtBrokcd1);
                return false;
            }
            else if (!String.IsNullOrWhiteSpace(param.ThirdCode) && txtBrokcd2.IsEnabled && 
                (String.IsNullOrWhiteSpace(param.BrokCode2) || String.IsNullOrWhiteSpace(param.BrokName2)))
            {
                MessageHelper.Show("Broker Code/Broker Name cannot be left empty", "No Broker Code",
                    txtBrokcd2);
                return false;
            }
            else if (listDistinctiveDet.Count == 0)
            {
                // The list is empty until the scrip-wise load on the second tab seeds it through
                // ClearGrid. ClearData and a successful save empty it again.
                MessageHelper.Show("No Stock available for Insert", "Record Not Found");
                return false;
            }
            
               
            else
            {
                // Reads each visible row's cells by field name, so the casts assume TDdate holds
                // DateTime? and Qty and StartDist hold double?. The row is focused before the
                // message appears, which puts the user on the first row that is missing a TD date,
                // quantity or start number.
                for (int i = 0; i < this.grdDistinctiveDet.VisibleRowCount; i++)
                {
                    DateTime? TDdate = (DateTime?)grdDistinctiveDet.GetCellValue(i, "TDdate");

                    double? quantity = (double?)grdDistinctiveDet.GetCellValue(i, "Qty");
                    double? distSt = (double?)grdDistinctiveDet.GetCellValue(i, "StartDist");
                    if (!TDdate.HasValue)
                    {
                        viwDistinctiveDet.FocusedRowHandle = i;
                        MessageHelper.Show("TD Date cannot be left empty", "No TD Date",
                            grdDistinctiveDet, grdDistinctiveDet.Columns["TDdate"]);
                        return false;
                    }
                    if (!quantity.HasValue)
                    {
                        viwDistinctiveDet.FocusedRowHandle = i;
                        MessageHelper.Show("Quantity cannot be left empty", "No Quantity",
                            grdDistinctiveDet, grdDistinctiveDet.Columns["Qty"]);
                        return false;
                    }
                    if (!distSt.HasValue)
                    {
                        viwDistinctiveDet.FocusedRowHandle = i;
                        MessageHelper.Show("Start Dist.cannot be left empty", "No Client Code",
                            grdDistinctiveDet, grdDistinctiveDet.Columns["StartDist"]);
                        return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Runs MyValidation, then refuses to continue while the grid or the quantity box reports a
        /// validation error, then asks for confirmation. A new day-to-day client is created for
        /// each save. The call receives a List copy of the grid rows together with the param
        /// object. IsLoading stays set until the completion handler clears it.
        /// </summary>
        private void Save()
        {
            if (MyValidation())
            {
                if (!viwDistinctiveDet.HasValidationError && !txtQty.HasValidationError)
                {
                    msg2 = MessageHelper.Show("Would you like to Save Physical Details?", "Save",
                           MsgBoxBtnType.YesNo);
                    if (msg2 == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            IsLoading = true;
                            _proxyday = ServiceFactory.CreateDayToDayClient();
                            _proxyday.SaveInsertPhysicalCompleted += _proxyday_SaveInsertPhysicalCompleted;
                            _proxyday.SaveInsertPhysicalAsync(listDistinctiveDet.ToList(), param, null);
                        }
                        catch (Exception ex)
                        {
                            // Only exceptions thrown while starting the call land here. They are
                            // logged and the busy state is cleared, because no completion will
                            // arrive to clear it.
                            LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                            IsLoading = false;
                        }
                    }
                }
           }

                
        }

        /// <summary>
        /// Handles the save result. IsLoading is cleared before anything else, so the busy state
        /// ends even if the result handling throws. On success the form is reset for the next
        /// record while the date, the settlement, the criteria, ChkDlvry, ExchType and the share
        /// I/O date are kept.
        /// </summary>
        private void _proxyday_SaveInsertPhysicalCompleted(object sender, SaveInsertPhysicalCompletedEventArgs e)
        {
            IsLoading = false;
			_proxyday.SaveInsertPhysicalCompleted += _proxyday_SaveInsertPhysicalCompleted;
			try
			{
				if (DeCompressor.ErrorHandle(e.Error))
				{
					EnableDisableCntrls(false);
					MessageHelper.Show("Physical Details Successfully updated to Sql Server", "Successful",
						dtShareio);

					// Clearing every cached code makes the next lookups query the services again,
					// even when the user re-enters the same codes.
					CheckingClCd = CheckingClCd2 = CheckingScripCd = CheckingAssgndScripCd = CheckingBrokCd = CheckingBrokCd2 = string.Empty;
					// Builds a fresh param from the retained fields. Every other value, including
					// the codes, names, quantities, BKDate and MrktLot, is dropped with the old
					// instance.
					param = new modInsertShareIOdetailsparam()
					{
						Trasdt = param.Trasdt,
						SelectedBseEXchItem = param.SelectedBseEXchItem,
						cmbCheckCritria = param.cmbCheckCritria,
						cmbEntrCritria = param.cmbEntrCritria,
						cmbRepeatCritria = param.cmbRepeatCritria,
						ChkDlvry = param.ChkDlvry,
						ExchType = param.ExchType,
						Sharedt = param.Sharedt
					};
					_listDelSharesDtls.Clear();
					gridScripDetails.ItemsSource = null;
					// Unlocks the date, settlement and share I/O date controls so another record
					// can be started under the same settlement.
					dttrasdate.IsEnabled = leExchBookType.IsEnabled = dtShareio.IsEnabled = true;
					listDistinctiveDet.Clear();
					dxInspTabControl.SelectedIndex = 0;
					// Focus is queued through the dispatcher so it is applied after the current
					// event and the rebinding have been processed.
					Dispatcher.BeginInvoke(() => dtShareio.Focus());
				}
			}
			catch (Exception Excp)
			{
				LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
			}
        }


        /// <summary>
        /// Toggles the header entry controls together. The transaction date, the settlement combo,
        /// txtQty2 and the criteria combos are not touched here, so callers set those separately.
        /// </summary>
        private void EnableDisableCntrls(bool value)
        {
            this.dtShareio.IsEnabled = value;
            txtScripCd.IsEnabled = value;
            txtReceivedfrm.IsEnabled = value;
            txtBrokcd1.IsEnabled = value;
            txtBrokcd2.IsEnabled = value;
            txtgvnto.IsEnabled = value;
            cmbTransType.IsEnabled = value;
            txtQty.IsEnabled = value;
            txtBnkCd.IsEnabled = value;
        }
        /// <summary>
        /// After a Yes answer, clears every cached code, the demat details, the scrip-wise and grid
        /// lists, and the settlement selection. The new param keeps only the dates, ChkDlvry and
        /// the three criteria lists. The settlement and ExchType are dropped, unlike the reset
        /// after a successful save.
        /// </summary>
        private void ClearData()
        {
            msg = MessageHelper.Show("Do you want to Clear all data?", "Clear", MsgBoxBtnType.YesNo);
            if (msg == ErrorWindow.Result.Yes)
            {
                CheckingClCd = CheckingClCd2 = CheckingScripCd = CheckingAssgndScripCd =CheckingBrokCd=CheckingBrokCd2 = string.Empty;
                EnableDisableCntrls(false);
                // Emptying the settlement combo's ItemsSource makes DateSearchClick_Click request
                // settlements again on its next click.
                leExchBookType.EditValue = null;
                leExchBookType.ItemsSource = null;
                dttrasdate.IsEnabled = true;
                _listDelSharesDtls.Clear();
                gridScripDetails.ItemsSource = null;
                listScripwiseDet.Clear();
                listDistinctiveDet.Clear();
                _listDelSharesDtls.Clear();
                param = new modInsertShareIOdetailsparam()
                {
                    Trasdt = param.Trasdt,
                    Sharedt = param.Sharedt,
                    ChkDlvry = param.ChkDlvry,
                    cmbEntrCritria = param.cmbEntrCritria,
                    cmbCheckCritria = param.cmbCheckCritria,
                    cmbRepeatCritria = param.cmbRepeatCritria
                };
                dxInspTabControl.SelectedIndex = 0;
                // Returns focus to the transaction date, queued through the dispatcher, since a
                // settlement must be chosen again before anything else.
                Dispatcher.BeginInvoke(() => dttrasdate.Focus());
            }
        }

        /// <summary>
        /// Connects the shared toolbar's refresh, info, save and clear actions to this screen. Each
        /// delegate returns true whatever the action did.
        /// </summary>
        private void CrudNavigation()
        {
            btnbasic.RefreshFunc = delegate { Refresh(); return true; };
            btnbasic.InfoFunc = delegate { InfoClick(); return true; };
            btnbasic.SaveFunc = delegate { Save(); return true; };
            btnbasic.ClearDataFunc = delegate { ClearData(); return true; };
        }

        /// <summary>
        /// Client used only for the demat-details request that Refresh starts.
        /// </summary>
        private DayToDayServiceClient _proxy = null;

        /// <summary>
        /// Asks for demat details of the entered scrip under the selected settlement. The request
        /// object is built separately from param and copies only the filter, settlement, product
        /// filter and code. Without scrip text it only shows a message and makes no call.
        /// </summary>
        private void Refresh()
        {
            if (!string.IsNullOrWhiteSpace(txtScripCd.Text))
            {
                param.Dematfiler = "Scripdata";
                IsLoading = true;
                _proxy = ServiceFactory.CreateDayToDayClient();
                ScripWiseDematDetailsparam tmpipservice = new ScripWiseDematDetailsparam();
                tmpipservice.Dematfiler = "Scripdata";
                tmpipservice.SelectedBseEXchItem = param.SelectedBseEXchItem;
                tmpipservice.tcProductfilter = param.tcProductfilter;
                tmpipservice.Code = param.Code;
                _proxy.getSharesDematDetailsCompleted += _proxy_getSharesDematDetailsCompleted;
                _proxy.getSharesDematDetailsAsync(tmpipservice, 0, null);
            }
            else
            {
                MessageHelper.Show("Enter Scrip Code", "No Scrip Code", txtScripCd);
            }
        }

        /// <summary>
        /// On success, the first container's ListItem is decoded into _listDelSharesDtls. The
        /// header fields are enabled and the date, settlement, share I/O date and scrip controls
        /// are locked. When the decoded list is empty, those four controls are unlocked again so
        /// the user can change the selection.
        /// </summary>
        void _proxy_getSharesDematDetailsCompleted(object sender, getSharesDematDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                        // The decode expects at least one container in mContainer. These rows are
                        // what checkassignclient searches when the delivery check is on.
                        this._listDelSharesDtls = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>
                            (mContainer[0].ListItem);

                        txtReceivedfrm.IsEnabled = true; txtReceivedfrm.Focus();
                        EnableDisableCntrls(true);
                        dttrasdate.IsEnabled = leExchBookType.IsEnabled = dtShareio.IsEnabled = txtScripCd.IsEnabled =false;
                        if (_listDelSharesDtls.Count > 0)
                        {
                            // The scrip name on the form is taken from the first detail row.
                            param.CName = _listDelSharesDtls[0].ScripName;
                            gridScripDetails.ItemsSource = _listDelSharesDtls;
                            txtReceivedfrm.IsEnabled = true;
                            txtReceivedfrm.Focus();
                        }
                        else
                        {
                            gridScripDetails.ItemsSource = null;
                            dttrasdate.IsEnabled = leExchBookType.IsEnabled = dtShareio.IsEnabled = txtScripCd.IsEnabled = true;
                        }
                }
                else
                    gridScripDetails.ItemsSource = null;
            }
            catch (Exception Excp)
            {
                // Exceptions here are logged, the busy state is cleared, and focus is sent back to
                // the transaction date.
                IsLoading = false;
                Dispatcher.BeginInvoke(() => dttrasdate.Focus());
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Fills the four combos. The entry, check and repeat texts appear again as the literals
        /// that the handlers look for with Contains on param.cmbEntrCritria, param.cmbCheckCritria
        /// and param.cmbRepeatCritria. A text changed here must be changed there as well.
        /// </summary>
        private void FillAllCombo()
        {
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Introducing Member" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Received Broker" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Given To Broker" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Folio Number" });
            cmbEntrCritria.DisplayMember = "DisplayMember";
            cmbEntrCritria.ItemsSource = fillsegment;

            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Check Delivery" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Check Tainted Shares" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Check T.D. Date" });
            cmbChkCritria.DisplayMember = "DisplayMember";
            cmbChkCritria.ItemsSource = fillsegment;

            fillsegment = new ComboBoxSource();
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Repeat Holder Name" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Repeat Certificate Nos." });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Repeat Folio Nos." });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "Repeat Intro Code" });
            cmbRepeatCritria.DisplayMember = "DisplayMember";
            cmbRepeatCritria.ItemsSource = fillsegment;

            // Transaction type codes. scripvalidcd and mSearchBox_SearchDone preset E or D from
            // the scrip's COMPULSORYDEMAT flag. cmbTransType_SelectedIndexChanged enables the bank
            // code only for C and E. The scrip-wise load treats D, G and P as the cell-by-cell
            // entry mode.
            fillsegment = new ComboBoxSource();
			fillsegment.Add(new ComboBoxData() { DisplayMember = "D" });
			fillsegment.Add(new ComboBoxData() { DisplayMember = "G" });
			fillsegment.Add(new ComboBoxData() { DisplayMember = "C" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "P" });
            fillsegment.Add(new ComboBoxData() { DisplayMember = "E" });
            
			cmbTransType.DisplayMember = "DisplayMember";
            cmbTransType.ItemsSource = fillsegment;
        }     

        public string GetTitle()
        {
            return "Insert Share I/O Details";
        }

        /// <summary>
        /// The transaction date receives focus first, because every later step depends on the
        /// settlements it loads.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dttrasdate; }
        }   

        /// <summary>
        /// Detaches the grid and control handlers, aborts and releases each proxy that was created,
        /// and drops list and window references. After this, LayoutRoot is null, so param and the
        /// handlers that use it must not run again.
        /// </summary>
        public void Dispose()
        {
            viwDistinctiveDet.PreviewKeyPressed -= new EventHandler<AppControls.PreviewKeyPressedArgs>(viwDistinctiveDet_PreviewKeyPressed);
            viwDistinctiveDet.FocusedColumnChanged -= viwDistinctiveDet_FocusedColumnChanged;
            viwDistinctiveDet.CellValueChanged -= viwDistinctiveDet_CellValueChanged;
            viwDistinctiveDet.ShowingEditor -= viwDistinctiveDet_ShowingEditor;
            this.Loaded -= InsertShareIOdetails_Loaded;
            // Each proxy field is null until its call is first made, so each one is aborted and
            // unhooked only when present. Handlers that were attached as lambdas, in scripvalidcd,
            // ClientvalidFun and BrokvalidFun, have no name to remove, so those proxies are just
            // aborted and released.
            if (loMainWebSrv != null)
            {
                loMainWebSrv.Abort();
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                loMainWebSrv = null;
            }
            if (_Addonproxy != null)
            {
                _Addonproxy.Abort();
                _Addonproxy.getstockexhcangecodeCompleted -= new EventHandler<FenraTo.AddonProxy.getstockexhcangecodeCompletedEventArgs>(_Addonproxy_getstockexhcangecodeCompleted);
                _Addonproxy = null;
            }

            if (_proxyday != null)
            {
                _proxyday.Abort();
                _proxyday.CheckSettlementCompleted -= new EventHandler<FenraTo.DayToDayProxy.CheckSettlementCompletedEventArgs>(_proxyday_CheckSettlementCompleted);
                _proxyday.getScripwisedetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.getScripwisedetailsCompletedEventArgs>(_proxyday_getScripwisedetailsCompleted);
                _proxyday.SaveInsertPhysicalCompleted -= new EventHandler<FenraTo.DayToDayProxy.SaveInsertPhysicalCompletedEventArgs>(_proxyday_SaveInsertPhysicalCompleted);
                _proxyday = null;
            }

            if(_proxy != null)
            {
                _proxy.Abort();
                _proxy.getSharesDematDetailsCompleted -= new EventHandler<FenraTo.DayToDayProxy.getSharesDematDetailsCompletedEventArgs>(_proxy_getSharesDematDetailsCompleted);
                _proxy = null;
            }

			if (_ClientProxy != null)
			{
				_ClientProxy.Abort();
				_ClientProxy.getSearchClientCompleted -= new EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
				_ClientProxy = null;
			}

			if (mClient != null)
            {
                mClient.Abort();
                mClient.getBrokerAccCriteriaCompleted -= new EventHandler<FenraTo.MasterProxy.getBrokerAccCriteriaCompletedEventArgs>(mClient_getBrokerAccCriteriaCompleted);
                mClient.SearchCashCompanyMasterCompleted -= new EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
                mClient = null;
            }

            if (mClient2 != null)
            {
                mClient2.Abort();
                mClient2 = null;
            }
            // Removes the remaining control handlers, including those for the settlement combo,
            // the date and code boxes, the search buttons, the tab control and the grid menu
            // items. The grid and view references are released as well.
            this.leExchBookType.PopupClosed-=new DevExpress.Xpf.Editors.ClosePopupEventHandler(leExchBookType_PopupClosed);
			leExchBookType.SelectedIndexChanged -= new RoutedEventHandler(leExchBookType_SelectedIndexChanged);
            this.dtShareio.LostFocus -= new RoutedEventHandler(dtShareio_LostFocus);
            this.dtShareio.GotFocus -= new RoutedEventHandler(dtShareio_GotFocus);
            this.dtShareio.KeyDown -= new KeyEventHandler(dtShareio_KeyDown);  
            this.cmbEntrCritria.ItemsSource = null;
            this.txtScripCd.LostFocus -= new RoutedEventHandler(txtScripCd_LostFocus);  
            this.btnUDS.Click -= new RoutedEventHandler(btnUDS_Click);
			dxInspTabControl.SelectionChanging -= dxInspTabControl_SelectionChanging;
			btntransdt.Click -= new MouseButtonEventHandler(DateSearchClick_Click);  
		    this.cmbChkCritria.SelectedIndexChanged -= new RoutedEventHandler(cmbChkCritria_SelectedIndexChanged);  
            this.gridScripDetails = null;
            this.txtReceivedfrm.LostFocus -= new RoutedEventHandler(txtReceivedfrm_LostFocus);  
            this.btnUDS2.Click -= new RoutedEventHandler(btnUDS2_Click);  
            this.txtBrokcd1.LostFocus -= new RoutedEventHandler(txtBrokcd1_LostFocus);  
            this.btnUDSBrok.Click -= new RoutedEventHandler(btnUDSBrok_Click);
            this.txtgvnto.LostFocus -= new RoutedEventHandler(txtgvnto_LostFocus);  
            this.btnUDS3.Click -= new RoutedEventHandler(btnUDS3_Click);
            this.txtBrokcd2.LostFocus -= new RoutedEventHandler(txtBrokcd2_LostFocus);  
            this.btnUDSBrok2.Click -= new RoutedEventHandler(btnUDSBrok2_Click);
            this.cmbTransType.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(cmbTransType_EditValueChanged);  
            this.cmbTransType.GotFocus -= new RoutedEventHandler(cmbTransType_GotFocus);
            this.cmbTransType.SelectedIndexChanged -= new RoutedEventHandler(cmbTransType_SelectedIndexChanged);
            this.txtQty2.LostFocus -= new RoutedEventHandler(txtQty2_LostFocus);
            this.grdDistinctiveDet = null;
            this.viwDistinctiveDet.KeyDown -= new KeyEventHandler(viwDistinctiveDet_KeyDown);
            this.viwDistinctiveDet = null;
            this.addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            this.deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
			dxInspTabControl = null;
			lstStlemntMstr = null;
			fillsegment = null;
			_listDelSharesDtls = null; BrokDpList1 = null; BrokDpList2 = null;
			BrokerNocall = null; clcomplistDelSharesDtls = null; DpList = null;
			// The three search windows get their own handlers removed before they are released,
			// since each one holds delegates that point back into this control.
			if (frmSearch != null)
			{
				frmSearch.Closed -= frmSearch_Closed;
				frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
				frmSearch.SearchDone -= frmSearch_SearchDone;
				frmSearch = null;
	        }
			if (gcSearch != null)
			{
				gcSearch.Closed -= gcSearch_Closed;
				gcSearch.SearchDone -= gcSearch_SearchDone;
				gcSearch = null;
			}
			grdColumnGenerate = null; grdDistinctiveDet = null; gridcomplistDelSharesDtls = null;
			listclients = null; listclients2 = null; listDistinctiveDet = null; listScripwiseDet = null; ListSearchComp = null;
			lstShortcutInfo = null; lstStlemntMstr = null; mBrowseBox = null; mContainer = null; mListContainer = null;
			if (mSearchBox != null)
			{
				mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
				mSearchBox.SearchDone -= mSearchBox_SearchDone;
				mSearchBox = null;
			}
			_CurrActionControl1 = null; _CurrActionControl = null; LayoutRoot = null;
			this.DataContext = null;
		 } 

        /// <summary>
        /// Client for the settlement-master request. Its completion handler unhooks itself.
        /// </summary>
        private FenraTo.MainReportProxy.MainReportsServiceClient loMainWebSrv = null;

        /// <summary>
        /// Turns the date control's value into a string, keeps the first ten characters and parses
        /// them as dd/MM/yyyy. This works only when the current culture formats dates
        /// day/month/year with two-digit parts. Otherwise ParseExact throws, and the exception is
        /// logged by DateSearchClick_Click's catch. The parsed date must lie within the company's
        /// start and end dates before settlements are requested.
        /// </summary>
        private void CallSettlement()
        {
            const string format = "dd/MM/yyyy";
            DateTime date3 = DateTime.ParseExact(Convert.ToString(this.dttrasdate.DateTime).Substring(0, 10), format, new CultureInfo("en-GB"));
            if ((date3 < Convert.ToDateTime(CurrentCompany.Startdate)) || (date3 > Convert.ToDateTime(CurrentCompany.Enddate)))
            {
                MessageHelper.Show("Transaction Date should fall between the Dates Specified in Setup Parameter",
                "Transaction Date Problem", dttrasdate);
            }
            else
            {
                IsLoading = true;
                loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                loMainWebSrv.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                // The request is sent for param.Trasdt, not for the date parsed above, so the
                // range check and the query read their dates from different places.
                loMainWebSrv.getSettlementmasterAsync(9, string.Empty, string.Empty, 0, Convert.ToDateTime(param.Trasdt));
            }
        }


        /// <summary>
        /// Fills the settlement combo and focuses it when rows come back. An empty list, a failed
        /// decode or a service error all leave the combo disabled and empty and queue focus back to
        /// the transaction date. lstStlemntMstr is replaced by the decode, which keeps it in step
        /// with the combo's ItemsSource.
        /// </summary>
        void loMainWebSrv_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", dttrasdate))
                {
                    if (DeCompressor.Execute(e.Result, out lstStlemntMstr, true))
                    {
                        if (lstStlemntMstr.Count > 0)
                        {
                            this.leExchBookType.ItemsSource = lstStlemntMstr;
                            this.leExchBookType.IsEnabled = true;
                            this.leExchBookType.Focus();
                        }
                        else
                        {
                            this.leExchBookType.IsEnabled = false;
                            this.leExchBookType.ItemsSource = null;
                            this.leExchBookType.Text = String.Empty;
                            Dispatcher.BeginInvoke(() => dttrasdate.Focus());
                        }
                    }
                    else
                    {
                        this.leExchBookType.IsEnabled = false;
                        this.leExchBookType.ItemsSource = null;
                        this.leExchBookType.Text = String.Empty;
                        Dispatcher.BeginInvoke(() => dttrasdate.Focus());
                    }
                }
                else
                {
                    this.leExchBookType.IsEnabled = false;
                    this.leExchBookType.ItemsSource = null;
                    this.leExchBookType.Text = String.Empty;
                    Dispatcher.BeginInvoke(() => dttrasdate.Focus());
                }
            }
            catch (Exception Excp)
            {
                IsLoading = false;
                Dispatcher.BeginInvoke(() => dttrasdate.Focus());
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Requests settlements when the combo has none. With a list already loaded, it requests
        /// again only when no row has an OP_DATE equal to the chosen date together with GROUPCODE
        /// NM, NN or RN. Example: one NM row dated on the chosen day gives a count of 1, so the
        /// current list and selection are kept.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                    if (leExchBookType.ItemsSource == null)
                    {
                        CallSettlement();
                        // The selection is cleared so that an item from the previous list does not
                        // remain shown while the new list loads.
                        leExchBookType.EditValue = null;
                    }
                    else
                    {
                        List<getSettlementMaster> FillleExchBookType = leExchBookType.ItemsSource as List<getSettlementMaster>;
                        int Chck = (from p in FillleExchBookType where p.OP_DATE.Equals(dttrasdate.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN") select p).Count();
                        if (Chck == 0)
                        {
                            CallSettlement();
                            leExchBookType.EditValue = null;
                        }
                    }
            }
            catch (Exception Excp)
            {
                IsLoading = false;
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

		private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
		{

		}

        private FenraTo.AddonProxy.AddonServiceClient _Addonproxy = null;
        private DayToDayServiceClient _proxyday = null;

        /// <summary>
        /// Starts a chain of steps: the selected settlement is stored, the addon service looks up
        /// its exchange code, the day-to-day service checks the settlement, and then the share I/O
        /// date is enabled. The date stays disabled at every step until the chain finishes, and it
        /// also stays disabled when nothing is selected.
        /// </summary>
        private void leExchBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (leExchBookType.SelectedIndex != -1)
            {
                this.dtShareio.IsEnabled = false;
                // SelectedIndex indexes lstStlemntMstr directly, which holds because that list is
                // the combo's ItemsSource.
                param.SelectedBseEXchItem = lstStlemntMstr[leExchBookType.SelectedIndex];
                this.leExchBookType.Focus();
                IsLoading = true;
                _Addonproxy = ServiceFactory.CreateAddonServiceClient();
                 _Addonproxy.getstockexhcangecodeCompleted += new EventHandler<FenraTo.AddonProxy.getstockexhcangecodeCompletedEventArgs>(_Addonproxy_getstockexhcangecodeCompleted);
                 _Addonproxy.getstockexhcangecodeAsync(param.SelectedBseEXchItem.OPERATION);
            }
            else if (leExchBookType.SelectedIndex == -1)
            {
                this.dtShareio.IsEnabled = false;
            }
        }

        /// <summary>
        /// Stores the trimmed exchange code as param.ExchType. When the delivery check is off,
        /// ClientvalidFun requires any client whose Code starts with "Br-" to have exactly this
        /// code. The settlement check then starts on a new day-to-day client.
        /// </summary>
        void _Addonproxy_getstockexhcangecodeCompleted(object sender, FenraTo.AddonProxy.getstockexhcangecodeCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    param.ExchType = e.Result.ToString().Trim();
                    IsLoading = true;
                    _proxyday = ServiceFactory.CreateDayToDayClient();
                    _proxyday.CheckSettlementCompleted += new EventHandler<FenraTo.DayToDayProxy.CheckSettlementCompletedEventArgs>(_proxyday_CheckSettlementCompleted);
                    _proxyday.CheckSettlementAsync(param.SelectedBseEXchItem);
                   }
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Enables and focuses the share I/O date once the check returns without a service error. A
        /// result of "Error" adds the locked-settlement message but does not disable the date.
        /// </summary>
        void _proxyday_CheckSettlementCompleted(object sender, FenraTo.DayToDayProxy.CheckSettlementCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    this.dtShareio.IsEnabled = true;
                    Dispatcher.BeginInvoke(() => dtShareio.Focus());
                    if (e.Result == "Error")
                        MessageHelper.Show("Selected Settlement is Locked", "Settlement Selection problem", leExchBookType);
                }
            }

            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs only when keyboard focus has left the date control entirely, so moving within the
        /// editor's own parts does not trigger it. The date must lie between OP_DATE and
        /// PAYOUT_DATE_S, inclusive at both ends. Example: with an opening day D and a payout day
        /// D+3, D+1 passes and D-1 fails. Only a passing date enables the scrip code box.
        /// </summary>
        private void dtShareio_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!dtShareio.IsKeyboardFocusWithin)
            {
                if (param != null)
                {
                        if (param.SelectedBseEXchItem != null)
                        {
                            if (param.Sharedt.Date < param.SelectedBseEXchItem.OP_DATE)
                            {
                                MessageHelper.Show("Share I/O date cannot be less than Opening date for the Settlement", "Share I/O Date problem", dtShareio);
                                return;
                            }
                            else if (param.Sharedt.Date > param.SelectedBseEXchItem.PAYOUT_DATE_S)
                            {
                                MessageHelper.Show("Share I/O date cannot be greater than Payout date for Securities", "Share I/O Date problem", dtShareio);
                                return;
                            }
                            else
                                this.txtScripCd.IsEnabled = true;
                        }
                }
            }
        }

        /// <summary>
        /// Container list shared by the scrip validation, scrip search and scrip-wise detail
        /// handlers. Each decode overwrites it, so its contents belong only to the handler that
        /// last filled it.
        /// </summary>
        private List<ListContainer> mListContainer = new List<ListContainer>();
        /// <summary>
        /// Result of the last scrip validation. ClientvalidFun reads
        /// ListSearchComp[0].COMPULSORYDEMAT for "Br-" clients, so that path expects a scrip to
        /// have been validated beforehand.
        /// </summary>
        List<GetCashCompanySearch> ListSearchComp = new List<GetCashCompanySearch>();

        /// <summary>
        /// Last scrip code confirmed by the master lookup. scripvalidcd skips the call while
        /// param.Code equals this value, and clears it on empty input or when no match is found.
        /// </summary>
        private string CheckingScripCd = string.Empty;
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        private SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Shared master client. scripvalidcd, mSearchBox_RadioButtonChecked and SearchClick each
        /// assign a new instance, so this field refers to whichever of them started last.
        /// </summary>
        private MasterServiceClient mClient = null;

        /// <summary>
        /// Looks up the scrip in the company master with a WHERE clause on Oowncode, doubling
        /// single quotes so a code like O'X becomes 'O''X'. On a match it enables Save, caches
        /// COMPANYCODE, shows TELNOFEN as the name and presets TransType to E for a COMPULSORYDEMAT
        /// value of "Y" and to D otherwise. With no match it disables Save and clears the name.
        /// </summary>
        private void scripvalidcd(string calledfrom, string scrpcode)
        {
            string tcSubString;
            mClient = ServiceFactory.CreateMasterClient();

            tcSubString = string.Empty;
            tcSubString = " where Oowncode = '" + (scrpcode ?? string.Empty).Replace("'", "''") + "' ";

            if (string.IsNullOrWhiteSpace(scrpcode))
            {
                CheckingScripCd = string.Empty;
                MessageHelper.Show("Enter Scrip Code", "No Scrip Code", txtScripCd);
            }
            else if (CheckingScripCd != scrpcode)
            {
                // The lambda is attached to a freshly created client, so it runs once for this
                // request. IsLoading is cleared when the response arrives, whatever the outcome.
                mClient.SearchCashCompanyMasterCompleted += (src, eE) =>
                {
                    IsLoading = false;
                    if (DeCompressor.ErrorHandle(eE.Error) &&
                        DeCompressor.Execute(eE.Result, out mListContainer, true))
                    {
                        ListSearchComp = DeCompressor.Execute<List<GetCashCompanySearch>>
                                            (mListContainer[0].ListItem);

                        if (ListSearchComp.Count > 0)
                        {
                            btnbasic.EnableButton(ButtonType.Save, true);
                            CheckingScripCd = ListSearchComp[0].COMPANYCODE;
                            mClient = ServiceFactory.CreateMasterClient();
                            param.CName = ListSearchComp[0].TELNOFEN;
                            this.cmbChkCritria.Focus();
                            if (ListSearchComp[0].COMPULSORYDEMAT.Trim() == "Y") param.TransType = "E";
                            else param.TransType = "D";
                        }
                        else
                        {
                            btnbasic.EnableButton(ButtonType.Save, false);
                            CheckingScripCd = string.Empty;
                            param.CName = null;
                            MessageHelper.Show("Company Code Does Not Exist in the Scrip Master", "No Data", txtScripCd);
                        }
                    }
                };
                IsLoading = true;
                mClient.SearchCashCompanyMasterAsync(String.Empty, tcSubString, "Button");
            }
        }       

        /// <summary>
        /// Defines the scrip search grid with parallel pipe-delimited strings, one entry per
        /// column. All six strings must have the same number of entries, three here, in the same
        /// column order.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();


                mSearchBox.Title = "Range Search Window";
                string FieldHeader = "Company Code|Company Name|Demat";
                string FieldName = "COMPANYCODE|TELNOFEN|COMPULSORYDEMAT";
                string ColumnVisible = "Y|Y|Y";
                string ColumnWidth = "100|250|80";
                string ColumnMinWidth = "C|C|C";
                string ColumnSummary = "N|N|N";
                mBrowseBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth,
                    ColumnMinWidth, ColumnSummary, mSearchBox.GridControl,"",false,"","");

            }
            catch (System.Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches the scrip box's LostFocus while the search dialog is open, so moving focus into
        /// the dialog does not start a validation. UdsSearch_Closed reattaches it. Columns are
        /// regenerated and the old items cleared on each opening.
        /// </summary>
        private void ScripUDS()
        {
            this.txtScripCd.LostFocus -= new RoutedEventHandler(txtScripCd_LostFocus);
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += mSearchBox_SearchDone;
            mSearchBox.Closed += UdsSearch_Closed;
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
            mSearchBox.ShowDialog();
           
        }
        /// <summary>
        /// Builds a company filter from the clicked radio button's caption. "All" sends no filter.
        /// "0-9" keeps names whose first Fibsacct character has an ASCII code outside 65 to 90, the
        /// range of A to Z. Any other letter becomes a LIKE prefix. The "Refresh" and "Confirm"
        /// captions start no query.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            string Filter = string.Empty;
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
            string lcFilter = ((ContentControl)sender).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    Filter = string.Empty;
                else if (lcFilter == "0-9")
                    Filter = " where (ascii(Substr(Fibsacct, 1,1)) < 65 or ascii(Substr(Fibsacct, 1,1)) > 90)";
                else
                    Filter = " where Fibsacct like '" + lcFilter + "%' ";
                mClient.SearchCashCompanyMasterCompleted += new EventHandler<FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs>(mClient_SearchCashCompanyMasterCompleted);
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mClient.SearchCashCompanyMasterAsync(String.Empty, Filter, "Button");
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
        }      

        /// <summary>
        /// Regenerates the columns and shows the companies sorted by TELNOFEN, or shows a message
        /// when there are none. The loading panel is hidden on every path, including a service
        /// error.
        /// </summary>
        void mClient_SearchCashCompanyMasterCompleted(object sender, FenraTo.MasterProxy.SearchCashCompanyMasterCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer, true))
            {

                List<GetCashCompanySearch> ListCompanyMasterSearch = DeCompressor.Execute<List<GetCashCompanySearch>>
                                    (mListContainer[0].ListItem);
                mSearchBox.Columns.Clear();

                ScripColumnGenerator();
                if (ListCompanyMasterSearch.Count > 0)
                {

                    mSearchBox.ItemsSource = ListCompanyMasterSearch.OrderBy(f => f.TELNOFEN);
                }
                else
                {
                    mSearchBox.ItemsSource = null;
                    AppControls.MessageHelper.Show("No Data Found for Selection");
                }
            }
            mSearchBox.GridControl.ShowLoadingPanel = false;

        }

        /// <summary>
        /// Copies the selected company's code and name into param and presets TransType from
        /// COMPULSORYDEMAT. CheckingScripCd is not set here, so when the scrip box later loses
        /// focus, scripvalidcd queries the chosen code and fills ListSearchComp. A null selection
        /// throws, and the exception is logged.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var item = mSearchBox.GridControl.SelectedItem as GetCashCompanySearch;
                    param.Code = item.COMPANYCODE.Trim();
                    param.CName = item.TELNOFEN.Trim();
                    if (item.COMPULSORYDEMAT.Trim() == "Y")
                        param.TransType = "E"; 
                    else param.TransType = "D";
					mSearchBox.Hide();
					completedWork = false;
                    btnbasic.EnableButton(ButtonType.Save, true);
                    this.cmbChkCritria.Focus();
                    mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                    return;
                }
            }
            catch (System.Exception e)
            {
                LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }            
        }

        /// <summary>
        /// Reattaches the scrip box's LostFocus straight away and queues focus into the box.
        /// Leaving the box afterwards then validates the code that the search chose.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.Closed -= UdsSearch_Closed;
            Dispatcher.BeginInvoke(() => txtScripCd.Focus());
            this.txtScripCd.LostFocus += new RoutedEventHandler(txtScripCd_LostFocus);
        }

        private void dtShareio_GotFocus(object sender, RoutedEventArgs e)
        {

        }

        private void dtShareio_KeyDown(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// Client master rows for the received-from code. listclients2 holds the rows for the
        /// given-to code.
        /// </summary>
        List<CLDetMasterSC> listclients = new List<CLDetMasterSC>();

        List<CLDetMasterSC> listclients2 = new List<CLDetMasterSC>();

        /// <summary>
        /// Container list shared by the demat-details refresh and the client lookup. Each of them
        /// overwrites it before reading it.
        /// </summary>
        List<ListContainer> mContainer = new List<ListContainer>();
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }

        private void txtScripCd_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!txtScripCd.IsKeyboardFocusWithin)
                scripvalidcd("Scrip", param.Code);
        }


        /// <summary>
        /// Maps the "Check Delivery" criterion to param.ChkDlvry, which decides whether
        /// ClientvalidFun runs checkassignclient. A null criteria list leaves the flag unchanged.
        /// </summary>
        private void cmbChkCritria_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (param.cmbCheckCritria != null)
            {
                if (param.cmbCheckCritria.Contains("Check Delivery"))
                    param.ChkDlvry = true;
                else
                    param.ChkDlvry = false;
            }

        }

        private SearchBox grdColumnGenerate = new SearchBox();

        AppControls.LDSearchWindow gcSearch = new AppControls.LDSearchWindow();

        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Defines the eight client search columns. Every one of the six pipe-delimited strings
        /// must carry eight entries in the same order.
        /// </summary>
        private void ClientColumnGenerator()
        {
            try
            {
                lcFieldHeader = "Client Code|Client Name|Branch Code|Term Code|A/C Open Date|PAN Number|E-Mail|Mobile No.";
                lnColumnWidth = "80|250|120|120|120|180|180|150";
                lcDataType = "C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID|DACCOUNTOPENDON|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gcSearch.GridControl,"",false,"","");
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Last accepted received-from and given-to client codes. ClientvalidFun skips its lookup
        /// while the entered code equals the cached one.
        /// </summary>
        private string CheckingClCd = string.Empty;
        private string CheckingClCd2 = string.Empty;
        /// <summary>
        /// Set to "ReceivdClient" or "GvnClient" before the shared client search opens. It tells
        /// the search handlers which param fields to fill and which text box to reattach.
        /// </summary>
        private string ClientNocall = string.Empty;

        /// <summary>
        /// Any ClientNocall value other than "ReceivdClient" is treated as the given-to box. That
        /// box's LostFocus is detached until gcSearch_Closed restores it.
        /// </summary>
        private void clientUDS()
        {

            if (ClientNocall == "ReceivdClient")
                this.txtReceivedfrm.LostFocus -= new RoutedEventHandler(txtReceivedfrm_LostFocus);
            else
                this.txtgvnto.LostFocus -= new RoutedEventHandler(txtgvnto_LostFocus);
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            gcSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
            gcSearch.Closed += new EventHandler(gcSearch_Closed);
            ClientColumnGenerator();
            gcSearch.ShowDialog();
        }

        private FenraTo.MasterProxy.MasterServiceClient _ClientProxy = null;

        /// <summary>
        /// Hides the loading panel first, then decodes the client list and shows it sorted by
        /// CCLIENTNAME. When the list is empty, the grid is cleared and a message is shown.
        /// </summary>
        void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getSearchData> List_getSearchData = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, e.Error, out List_getSearchData))
                {
                    gcSearch.Columns.Clear();
                    ClientColumnGenerator();
                    if (List_getSearchData.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.ItemsSource = null;
                    }
                    else
                    {
                        this.gcSearch.ItemsSource = List_getSearchData.OrderBy(x => x.CCLIENTNAME);
                    }
                }
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rows of _listDelSharesDtls that match the received-from client.
        /// gridcomplistDelSharesDtls holds the rows that match the given-to client.
        /// checkassignclient fills both.
        /// </summary>
        List<NotionalProfitLossDerEntity> clcomplistDelSharesDtls = new List<NotionalProfitLossDerEntity>();
         List<NotionalProfitLossDerEntity> gridcomplistDelSharesDtls = new List<NotionalProfitLossDerEntity>();

        /// <summary>
        /// Copies the selected client into the received-from or given-to fields, chosen by
        /// ClientNocall. The cached code is not set, so validation runs when the reattached box
        /// loses focus.
        /// </summary>
        private void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    var item = gcSearch.GridControl.SelectedItem as getSearchData;
                    if (ClientNocall == "ReceivdClient")
                    {
                        param.SecondCode = item.CCLIENTCODE;
						param.CName2 = item.CCLIENTNAME;
					}
                    else
                    {
                        param.ThirdCode = item.CCLIENTCODE;
						param.CName3 = item.CCLIENTNAME;
					}
					gcSearch.Hide();
                    completedWork = false;
                    return;
                }
            }
            catch (System.Exception e)
            {
                LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }            
        }

        /// <summary>
        /// Turns the radio caption into the search argument. "All" becomes "Refresh", "0-9" passes
        /// through unchanged, and a letter gets a trailing %. The second argument is always empty.
        /// A new master client is created for every click.
        /// </summary>
        void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcFilter = ((ContentControl)sender).Content.ToString();
                string tcSubString = string.Empty;
                gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
                ClientColumnGenerator();
                if (lcFilter == "All")
                    lcFilter = "Refresh";
                else if (lcFilter == "0-9")
                    lcFilter = "0-9";
                else
                    lcFilter = lcFilter + "%";
                _ClientProxy = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.getSearchClientAsync(lcFilter, tcSubString);
                gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);

            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Removes the per-opening handlers, then reattaches LostFocus on the box chosen by
        /// ClientNocall and queues focus there.
        /// </summary>
        void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                gcSearch.Hide();
				gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
                gcSearch.Closed -= gcSearch_Closed;
                if (ClientNocall == "ReceivdClient")
                {
                    Dispatcher.BeginInvoke(() => txtReceivedfrm.Focus());
                    this.txtReceivedfrm.LostFocus += new RoutedEventHandler(txtReceivedfrm_LostFocus);
                }
                else
                {
                    Dispatcher.BeginInvoke(() => txtgvnto.Focus());
                    this.txtgvnto.LostFocus += new RoutedEventHandler(txtgvnto_LostFocus);
                }
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnUDS2_Click(object sender, RoutedEventArgs e)
        {
            ClientNocall = "ReceivdClient";
            clientUDS();
        }

        /// <summary>
        /// Validates only when keyboard focus has left the box entirely.
        /// </summary>
        private void txtReceivedfrm_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!txtReceivedfrm.IsKeyboardFocusWithin)
                ClientvalidFun("Client", param.SecondCode);
        }

        /// <summary>
        /// Checks the client against the loaded delivery position. Only the first matching row of
        /// _listDelSharesDtls is examined, comparing trimmed client codes. No match gives "Error".
        /// On any error CheckingClCd is cleared, whichever box started the check. A clean pass
        /// leaves chkvalidationErrors empty.
        /// </summary>
        private void checkassignclient(string passngfrom, string code,
            out string chkvalidationErrors)

        {
            if (passngfrom == "txtlclientfrom")
            {
                clcomplistDelSharesDtls = _listDelSharesDtls.Where(p => p.ClientCode.Trim() == code.Trim()).ToList();
            }
            else
            {
                gridcomplistDelSharesDtls = _listDelSharesDtls.Where(p => p.ClientCode.Trim() == code.Trim()).ToList();
            }
            bool Count = _listDelSharesDtls.Any(p => p.ClientCode.Trim() == code.Trim());
            chkvalidationErrors = String.Empty;
            if (!Count)
            {
                CheckingClCd = string.Empty;
                if (passngfrom == "txtlclientfrom")
                    MessageHelper.Show("Delivery position does not Exist for the client selected", "Delivery position problem", txtReceivedfrm);
                else if (passngfrom == "gridfrom")
                    MessageHelper.Show("Delivery position does not Exist for the client selected", "Delivery position problem", txtgvnto);
                chkvalidationErrors = "Error";
                return;
            }
            else
            {
                string verifyingFrom;
                if (passngfrom == "txtlclientfrom")
                {
                    if (passngfrom == "txtlclientfrom")
                    {
                        // A received-from client passes only when the first row's DelQty is zero
                        // or negative. A positive or null DelQty is rejected. Example: DelQty -100
                        // passes and DelQty 100 fails.
                        if (clcomplistDelSharesDtls[0].DelQty > 0 || clcomplistDelSharesDtls[0].DelQty == null)
                        {
                            verifyingFrom = "WantClient";
                        }
                        else
                        {
                            verifyingFrom = "WantBroker";
                        }
                    }
                    else
                    {
                        if (gridcomplistDelSharesDtls[0].DelQty > 0 || gridcomplistDelSharesDtls[0].DelQty == null)
                        {
                            verifyingFrom = "WantClient";
                        }
                        else
                        {
                            verifyingFrom = "WantBroker";
                        }
                    }
                    if (verifyingFrom == "WantClient")
                    {
                        CheckingClCd = string.Empty;
                        MessageHelper.Show("Delivery is to be given to the client", "Wrong Markup problem",
                            txtReceivedfrm);
                        chkvalidationErrors = "Error";
                        return;
                    }
                }
                if (passngfrom == "gridfrom")
                {
                    if (passngfrom == "txtlclientfrom")
                    {
                        if (clcomplistDelSharesDtls[0].DelQty < 0 || clcomplistDelSharesDtls[0].DelQty == null)
                        {
                            verifyingFrom = "WantClient";
                        }
                        else
                        {
                            verifyingFrom = "WantBroker";
                        }
                    }
                    else
                    {
                        // A given-to client passes only when the first row's DelQty is zero or
                        // positive. A negative or null value is rejected. Example: DelQty 100
                        // passes and DelQty -50 fails.
                        if (gridcomplistDelSharesDtls[0].DelQty < 0 || gridcomplistDelSharesDtls[0].DelQty == null)
                        {
                            verifyingFrom = "WantClient";
                        }
                        else
                        {
                            verifyingFrom = "WantBroker";
                        }
                    }
                    if (verifyingFrom == "WantClient")
                    {
                        CheckingClCd = string.Empty;
                        MessageHelper.Show("Delivery is to be received from the client", "Wrong Markup problem",
                           txtgvnto);
                        chkvalidationErrors = "Error";
                    }
                }
            }
        }

        /// <summary>
        /// Demat detail rows loaded by Refresh and shown in gridScripDetails. The delivery checks
        /// filter these rows by client code.
        /// </summary>
        List<NotionalProfitLossDerEntity> _listDelSharesDtls = new List<NotionalProfitLossDerEntity>();

        /// <summary>
        /// Validates a client code for the received-from box ("Client") or the given-to box
        /// ("Client2"). Empty input clears the matching cache. A code equal to the cache is
        /// skipped. Any other code starts a lookup on a new master client, and a lambda handles the
        /// result.
        /// </summary>
        private void ClientvalidFun(string calledfrom, string clcode)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(clcode))
                {
                    if (calledfrom == "Client")
                    {
                        CheckingClCd = string.Empty;
                        MessageHelper.Show("Enter Client Code", "No Client Code");
                    }
                    else if (calledfrom == "Client2")
                    {
                        CheckingClCd2 = string.Empty;
                        MessageHelper.Show("Enter Client Code", "No Client Code");
                    }
                }

				else if (calledfrom == "Client" ? CheckingClCd != clcode : CheckingClCd2 != clcode)
                    {
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                        _ClientProxy.getClientSearchbyClientCodeCompleted +=
                            (src, eE) =>
                            {
                                IsLoading = false;
                            try
                            {
								if (DeCompressor.ErrorHandle(eE.Error) &&
                                        DeCompressor.Execute(eE.Result, out mContainer, true))
                                    {
                                    // "ClientSelection" is accepted alongside "Client" for filling
                                    // listclients. Only "Client" and "Client2" reach the later
                                    // branches that set fields.
                                    if (calledfrom == "Client" || calledfrom == "ClientSelection")
                                        listclients = DeCompressor.Execute<List<CLDetMasterSC>>
                                                        (mContainer[0].ListItem);

                                    if (calledfrom == "Client2")
                                        listclients2 = DeCompressor.Execute<List<CLDetMasterSC>>
                                                        (mContainer[0].ListItem);


                                    // An unknown client disables Save, clears the cache and the
                                    // broker fields of the matching side, and shows a message.
                                    if ((listclients.Count == 0) && (calledfrom == "Client" || calledfrom == "ClientSelection"))
                                    {
                                        btnbasic.EnableButton(ButtonType.Save, false);
                                        CheckingClCd = string.Empty;
                                        if (calledfrom == "Client")
                                        {
                                            param.BrokCode = param.BrokName = null;
                                            MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data",
                                                txtReceivedfrm);
                                            return;
                                        }
                                    }
                                    if (listclients2.Count == 0 && calledfrom == "Client2")
                                    {
                                        param.BrokCode2 = param.BrokName2 = null;
                                        btnbasic.EnableButton(ButtonType.Save, false);
                                        CheckingClCd2 = string.Empty;
                                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtgvnto);
                                        return;
                                    }                       
                                    string passngfrom = string.Empty;
                                    // The side is mapped to the key that checkassignclient
                                    // expects: "txtlclientfrom" for received-from and "gridfrom"
                                    // for given-to.
                                    passngfrom = calledfrom == "Client" ? "txtlclientfrom" : "gridfrom";

                                    string chkvalidationErrors = string.Empty;
                                    //if checking for delivery is set true and calling is for client masters
                                    //starts
                                    if (this.param.ChkDlvry && calledfrom == "Client")
                                        {
                                            // With the delivery check on, the received-from client
                                            // must pass checkassignclient. It is then cached,
                                            // written to SecondCode and CName2, and the given-to
                                            // box is enabled.
                                            checkassignclient(passngfrom, clcode, out chkvalidationErrors);
                                            if ((chkvalidationErrors != "Error") && (calledfrom == "Client"))
                                            {
											CheckingClCd = listclients[0].Clientcode;
											param.SecondCode = listclients[0].Clientcode;
											param.CName2 = listclients[0].Clientname;
											this.txtgvnto.IsEnabled = true;
                                            // For "Br-" clients, the bank code is enabled, and the
                                            // transaction type is enabled as well when the scrip's
                                            // COMPULSORYDEMAT is "N". The broker box opens only
                                            // when "Received Broker" is selected. Otherwise the
                                            // broker fields are cleared and focus moves on to the
                                            // given-to box.
                                            if ((listclients[0].Code.StartsWith("Br-")))
                                            {
                                              if (ListSearchComp[0].COMPULSORYDEMAT.Trim() == "N")
                                                  cmbTransType.IsEnabled = txtBnkCd.IsEnabled = true;
                                              else
                                                  txtBnkCd.IsEnabled = true;

                                                if (this.param.cmbEntrCritria.Contains("Received Broker"))
                                                {
                                                    this.txtBrokcd1.IsEnabled = true;
                                                    Dispatcher.BeginInvoke(() => this.txtBrokcd1.Focus());
                                                }
                                                else
                                                {
													param.BrokCode = param.BrokName = null;
                                                    this.txtBrokcd1.IsEnabled = false;
                                                    Dispatcher.BeginInvoke(() => this.txtgvnto.Focus());
                                                }

                                             }
                                             else
                                             {
												param.BrokCode = param.BrokName = null;
												this.txtBrokcd1.IsEnabled = false;
												Dispatcher.BeginInvoke(() => this.txtgvnto.Focus());
                                             }
                                        }
                                        else if ((chkvalidationErrors == "Error") && (calledfrom == "Client"))
                                            {
											// A failed delivery check wipes the received-from code
											// and name and locks the given-to box, so the user has
											// to enter the client again.
											param.SecondCode = param.CName2 = null;
											this.txtgvnto.IsEnabled = false; CheckingClCd = string.Empty;
											this.txtReceivedfrm.Text = string.Empty;
                                            return;
                                        }
                                    }


                                    else if ((this.param.ChkDlvry == true) && (calledfrom == "Client2"))
                                        {
                                            // The given-to side follows the same steps against
                                            // listclients2. It fills ThirdCode and CName3, enables
                                            // quantity, and decides the broker box with "Given To
                                            // Broker".
                                            checkassignclient(passngfrom, clcode, out chkvalidationErrors);
                                            if ((chkvalidationErrors != "Error") && (calledfrom == "Client2"))
                                            {
												CheckingClCd2 = listclients2[0].Clientcode;
												param.ThirdCode = listclients2[0].Clientcode;
												param.CName3 = listclients2[0].Clientname;
												this.txtQty.IsEnabled = true;

                                            if ((listclients2[0].Code.StartsWith("Br-")))
                                            {
                                                if (ListSearchComp[0].COMPULSORYDEMAT.Trim() == "N")
                                                    cmbTransType.IsEnabled = txtBnkCd.IsEnabled = true;
                                                else
                                                    txtBnkCd.IsEnabled = true;

                                                if (this.param.cmbEntrCritria.Contains("Given To Broker"))
                                                {
                                                    this.txtBrokcd2.IsEnabled = true;
                                                    Dispatcher.BeginInvoke(() => this.txtBrokcd2.Focus());
                                                }
                                                else
                                                {
													param.BrokCode2 = param.BrokName2 = null;
													Dispatcher.BeginInvoke(() => this.txtQty.Focus());
                                                    this.txtBrokcd2.IsEnabled = false;
                                                }
                                            }

                                             else
                                             {
												param.BrokCode2 = param.BrokName2 = null;
												Dispatcher.BeginInvoke(() => this.txtQty.Focus());
												this.txtBrokcd2.IsEnabled = false;
                                             }
                                        }
										    else if ((chkvalidationErrors == "Error") && (calledfrom == "Client2"))
										    {
										    	CheckingClCd2 = string.Empty;
										    	this.txtQty.IsEnabled = false;
										    	return;
										    }
									    }

									    else
									    {
                                        // With the delivery check off, a received-from client
                                        // whose Code starts with "Br-" must have a Clientcode
                                        // equal to param.ExchType, both trimmed. Example: with
                                        // ExchType "X1", a client coded "X1" is accepted and any
                                        // other code is reported as not found.
                                        if (calledfrom == "Client")
                                        {
											CheckingClCd = listclients[0].Clientcode;
                                            if (listclients[0].Code.StartsWith("Br-"))
                                            {
                                                if (listclients[0].Clientcode.Trim() != param.ExchType.Trim())
                                                {
                                                    CheckingClCd = string.Empty;
                                                    MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data",
                                                    txtReceivedfrm);
                                                    this.txtgvnto.IsEnabled = false;
                                                    return;
                                                }
                                            }
                                            if ((listclients[0].Code.StartsWith("Br-")))
                                            {
                                                if (this.param.cmbEntrCritria.Contains("Received Broker"))
                                                {
                                                    this.txtBrokcd1.IsEnabled = true;
                                                    Dispatcher.BeginInvoke(() => this.txtBrokcd1.Focus());
                                                }
                                                else
                                                {
													param.BrokCode = param.BrokName = null;
                                                    this.txtBrokcd1.IsEnabled = false;
                                                    Dispatcher.BeginInvoke(() => this.txtgvnto.Focus());
                                                }



                                                if (ListSearchComp[0].COMPULSORYDEMAT.Trim() == "N")
                                                    cmbTransType.IsEnabled = txtBnkCd.IsEnabled = true;
                                                else
                                                    txtBnkCd.IsEnabled = true;
                                            }
                                            else
                                            {
												param.BrokCode = param.BrokName = null;
												this.txtBrokcd1.IsEnabled = false;
                                                this.txtgvnto.IsEnabled = true;
                                                Dispatcher.BeginInvoke(() => txtgvnto.Focus());
                                            }
											// The code and name are written only after the broker
											// and focus handling, and are skipped when the
											// ExchType comparison fails.
											param.SecondCode = listclients[0].Clientcode;
											param.CName2 = listclients[0].Clientname;
										}


                                        else if (calledfrom == "Client2")
                                        {
											// The given-to side without the delivery check follows
											// the same ExchType rule. After that it enables either
											// the second broker box or the quantity box.
											CheckingClCd2 = listclients2[0].Clientcode;
                                            if (listclients2[0].Code.StartsWith("Br-"))
                                            {
                                                if (listclients2[0].Clientcode.Trim() != param.ExchType.Trim())
                                                {
                                                    CheckingClCd2 = string.Empty;
                                                    MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", txtReceivedfrm);
                                                    this.txtQty.IsEnabled = false;
                                                    return;
                                                }
                                            }
                                            if ((listclients2[0].Code.StartsWith("Br-")))
                                            {
                                                if (this.param.cmbEntrCritria.Contains("Given To Broker"))
                                                {
                                                    this.txtBrokcd2.IsEnabled = true;
                                                    Dispatcher.BeginInvoke(() => this.txtBrokcd2.Focus());
                                                }
                                                else
                                                {
													param.BrokCode2 = param.BrokName2 = null;
													Dispatcher.BeginInvoke(() => this.txtQty.Focus());
                                                    this.txtBrokcd2.IsEnabled = false;
                                                }

                                                if (ListSearchComp[0].COMPULSORYDEMAT.Trim() == "N")
                                                    cmbTransType.IsEnabled = txtBnkCd.IsEnabled = true;
                                                else
                                                    txtBnkCd.IsEnabled = true;
                                            }
                                            else
                                            {
												param.BrokCode2 = param.BrokName2 = null;
												this.txtBrokcd2.IsEnabled = false;
												this.txtQty.IsEnabled = true;
                                                    Dispatcher.BeginInvoke(() => txtQty.Focus());
                                            }

                                            param.ThirdCode = listclients2[0].Clientcode;
                                            param.CName3 = listclients2[0].Clientname;
                                        }


                                        }
                                    }
                                }
                                catch (System.Exception e)
                                {
                                    LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
                                }
                            };
                        // The transaction type and bank code are locked while the lookup runs.
                        // Only the success paths for "Br-" clients enable them again.
                        IsLoading = true;
                        _ClientProxy.getClientSearchbyClientCodeAsync(clcode, String.Empty);
                        cmbTransType.IsEnabled = txtBnkCd.IsEnabled = false;
                    }
                }
                catch (Exception Excp)
                {
                    LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
        }

        private void btnUDS3_Click(object sender, RoutedEventArgs e)
        {
            ClientNocall = "GvnClient";
            clientUDS();
        }

        /// <summary>
        /// Runs on every LostFocus event. Repeated calls with an unchanged code are absorbed by the
        /// CheckingClCd2 comparison in ClientvalidFun.
        /// </summary>
        private void txtgvnto_LostFocus(object sender, RoutedEventArgs e)
        {
            ClientvalidFun("Client2", param.ThirdCode);
        }

        private void txtBrokcd2_LostFocus(object sender, RoutedEventArgs e)
        {
            BrokvalidFun("Brok2Call", param.BrokCode2);
        }

        private void btnUDSBrok2_Click(object sender, RoutedEventArgs e)
        {
            BrokerNocall = "Brok2";
            BrokerUDS();
        }

        private void txtBrokcd1_LostFocus(object sender, RoutedEventArgs e)
        {
            BrokvalidFun("Brok1Call", param.BrokCode);
        }


        /// <summary>
        /// Master client used only by BrokvalidFun.
        /// </summary>
        private MasterServiceClient mClient2 = null;

        /// <summary>
        /// Broker rows from the last lookup for each side. CheckingBrokCd and CheckingBrokCd2 cache
        /// the accepted Membership codes so that unchanged codes are not looked up again.
        /// </summary>
        private List<DpMasterSC> BrokDpList1 = new List<DpMasterSC>();
        private List<DpMasterSC> BrokDpList2 = new List<DpMasterSC>();
        private string CheckingBrokCd = string.Empty;
        private string CheckingBrokCd2 = string.Empty;

        /// <summary>
        /// Looks up a broker by MEMBERSHIP, doubling single quotes in the code. On a match,
        /// Membership and DepositoryName are copied to the side's param fields and the next field
        /// is enabled and focused: the given-to box after broker 1, the quantity box after broker
        /// 2. With no match, that next field is locked and the name is cleared.
        /// </summary>
        private void BrokvalidFun(string calledfrom, string clcode)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(clcode))
                {
                    if (calledfrom == "Brok1Call")
                    {
                        CheckingBrokCd = string.Empty;
                        MessageHelper.Show("Enter Broker Code", "No Broker Code", txtBrokcd1);
                    }
                    else if (calledfrom == "Brok2Call")
                    {
                        CheckingBrokCd2 = string.Empty;
                        MessageHelper.Show("Enter Broker Code", "No Broker Code", txtBrokcd2);
                    }
                }

				else if (calledfrom == "Brok1Call" ? CheckingBrokCd != clcode : CheckingBrokCd2 != clcode)
                    {
                        mClient2 = ServiceFactory.CreateMasterClient();
                        mClient2.getBrokerAccCriteriaCompleted +=
                            (src, eE) =>
                            {
                                IsLoading = false;
                                try
                                {
                                    if (DeCompressor.ErrorHandle(eE.Error) &&
                                        DeCompressor.Execute(eE.Result, out DpList, false))
                                    {
                                        if (calledfrom == "Brok1Call")
                                            BrokDpList1 = DpList;

                                        if (calledfrom == "Brok2Call")
                                            BrokDpList2 = DpList;

                                        if ((BrokDpList1.Count == 0) && (calledfrom == "Brok1Call"))
                                        {
                                            CheckingBrokCd = string.Empty;
                                            if (calledfrom == "Brok1Call")
                                            {
                                                MessageHelper.Show("Broker Code Does Not Exist in the Client Master", "No Data", txtBrokcd1);
                                                this.txtgvnto.IsEnabled = false;
                                                param.BrokName = null;
                                                return;
                                            }
                                        }

                                        if (BrokDpList2.Count == 0 && calledfrom == "Brok2Call")
                                        {
                                            CheckingBrokCd2 = string.Empty;
                                            MessageHelper.Show("Broker Code Does Not Exist in the Client Master", "No Data", txtBrokcd2);
                                            this.txtQty.IsEnabled = false;
                                            param.BrokName2 = null;
                                            return;
                                        }

										if (calledfrom == "Brok1Call")
										{
                                            CheckingBrokCd = BrokDpList1[0].Membership;
											param.BrokCode = BrokDpList1[0].Membership;
											param.BrokName = BrokDpList1[0].DepositoryName;
											Dispatcher.BeginInvoke(() => this.txtgvnto.Focus());
											this.txtgvnto.IsEnabled = true;
										}
										else if (calledfrom == "Brok2Call")
										{
                                            CheckingBrokCd2 = BrokDpList2[0].Membership;
											param.BrokCode2 =  BrokDpList2[0].Membership;
											param.BrokName2 = BrokDpList2[0].DepositoryName;
											Dispatcher.BeginInvoke(() => this.txtQty.Focus());
											this.txtQty.IsEnabled = true;
										}
									}
                                }
                                catch (Exception Excp)
                                {
                                    LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
                                }
                            };
                        IsLoading = true;
                        mClient2.getBrokerAccCriteriaAsync(string.Format("WHERE MEMBERSHIP='{0}'", clcode.Replace("'", "''")));
                    }
                }
                catch (Exception Excp)
                {
                    LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
        }

        /// <summary>
        /// "Brok1" or "Brok2", set by the search buttons. It tells the broker search handlers which
        /// side to fill and which box to reattach.
        /// </summary>
        string BrokerNocall = string.Empty;

        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        private LDSearchWindow frmSearch = new LDSearchWindow();

        /// <summary>
        /// Defines the seven broker search columns. PinCode is typed "N" and the rest "C", and each
        /// string carries seven entries.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                frmSearch.Columns.Clear();
                frmSearch.Title = "Account Search";
                FieldHeader = "Broker Name|Broker Code|Membership|Exchange|City|State|Pincode";
                FieldName = "DepositoryName|DpCode|Membership|CODE|City|State|PinCode";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = "260|120|120|120|100|90|90";
                DataType = "C|C|C|C|C|C|N";
                ColumnSummary = "N|N|N|N|N|N|N";
                AppControls.SearchBox SB = new SearchBox();
                SB.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl,"",false,"","");
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches the side's LostFocus before opening the search. The radio, closed and
        /// search-done handlers are attached after the ShowDialog call.
        /// </summary>
        private void BrokerUDS()
        {
            if (BrokerNocall == "Brok1")
                this.txtBrokcd1.LostFocus -= new RoutedEventHandler(txtBrokcd1_LostFocus);
            else
                this.txtBrokcd2.LostFocus -= new RoutedEventHandler(txtBrokcd2_LostFocus);
            frmSearch.Title = "Account Search";
            GridColumnGenerator();
            frmSearch.ShowDialog();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            frmSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
        }

        private void btnUDSBrok_Click(object sender, RoutedEventArgs e)
        {
            BrokerNocall = "Brok1";
            BrokerUDS();
        }

        /// <summary>
        /// Reattaches the side's LostFocus and queues focus there. SearchDone is removed and then
        /// added again, so exactly this one subscription remains from here, since
        /// frmSearch_SearchDone unhooks itself when it runs.
        /// </summary>
        private void frmSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                if (BrokerNocall == "Brok1")
                {
                    Dispatcher.BeginInvoke(() => txtBrokcd1.Focus());
                    this.txtBrokcd1.LostFocus += new RoutedEventHandler(txtBrokcd1_LostFocus);
                }
                else
                {
                    Dispatcher.BeginInvoke(() => txtBrokcd2.Focus());
                    this.txtBrokcd2.LostFocus += new RoutedEventHandler(txtBrokcd2_LostFocus);
                }
                frmSearch.SearchDone -= frmSearch_SearchDone;
                frmSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private DpMasterSC oSelectedDp = new DpMasterSC();

        /// <summary>
        /// Unhooks itself first, then copies the selected broker's Membership and DepositoryName
        /// into the side given by BrokerNocall. The cache is not set, so BrokvalidFun runs when the
        /// box later loses focus.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                frmSearch.SearchDone -= frmSearch_SearchDone;
                if (completedWork)
                {
                    oSelectedDp = frmSearch.GridControl.SelectedItem as DpMasterSC;
                    if (oSelectedDp != null)
                    {
                        completedWork = false;
                        if (BrokerNocall == "Brok1")
                        {
							param.BrokCode = oSelectedDp.Membership;
							param.BrokName = oSelectedDp.DepositoryName;
                        }
                        else
                        {
							param.BrokCode2 = oSelectedDp.Membership;
							param.BrokName2 = oSelectedDp.DepositoryName;
                        }
                        frmSearch.Hide();
                    }
                }
            }
            catch (System.Exception e)
            {
                LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }            
        }

        /// <summary>
        /// Every broker filter is limited to the current company's FIRMNUMBER. "0-9" keeps names
        /// whose first BROKERNAME character has an ASCII code outside 65 to 90. A letter becomes a
        /// LIKE prefix. The "Refresh" and "Confirm" captions start no query.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            tcSubString = string.Empty;
            lcFilter = ((ContentControl)sender).Content.ToString();
            if (lcFilter != "Refresh" & lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    tcSubString = "WHERE FIRMNUMBER ='" + CurrentCompany.Firmnumber + "'";
                else if (lcFilter == "0-9")
                    tcSubString = "WHERE (ascii(substr(BROKERNAME, 1,1)) < 65 or ascii(substr(BROKERNAME, 1,1)) > 90) AND FIRMNUMBER ='" + CurrentCompany.Firmnumber + "'";
                else
                    tcSubString = "WHERE BROKERNAME like '" + lcFilter + "%' AND FIRMNUMBER ='" + CurrentCompany.Firmnumber + "'";
                SearchClick(tcSubString);
            }
        }

        /// <summary>
        /// Shared by the broker radio handler. Each click rebuilds both values from scratch.
        /// </summary>
        string tcSubString = string.Empty;
        string lcFilter = string.Empty;

        /// <summary>
        /// Last broker list decoded by either broker lookup. It is reassigned by every response.
        /// </summary>
        List<DpMasterSC> DpList = new List<DpMasterSC>();

        /// <summary>
        /// An empty filter only hides the loading panel. Otherwise a new master client is created,
        /// the old rows are cleared, and the query starts.
        /// </summary>
        private void SearchClick(string p_Filter)
        {
            if (p_Filter != string.Empty)
            {
                frmSearch.ItemsSource = null;
                frmSearch.GridControl.ShowLoadingPanel = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBrokerAccCriteriaCompleted += new EventHandler<getBrokerAccCriteriaCompletedEventArgs>(mClient_getBrokerAccCriteriaCompleted);
                mClient.getBrokerAccCriteriaAsync(p_Filter);
            }
            else
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Unhooks itself from the current client, then shows the brokers, or leaves the grid empty
        /// when none are found. On a failure, "No Data Found" is shown only while
        /// frmSearch.IsRefreshClick is false, and the flag is then set true.
        /// </summary>
        void mClient_getBrokerAccCriteriaCompleted(object sender, getBrokerAccCriteriaCompletedEventArgs e)
        {
            mClient.getBrokerAccCriteriaCompleted -= new EventHandler<getBrokerAccCriteriaCompletedEventArgs>(mClient_getBrokerAccCriteriaCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out DpList, false))
            {
                frmSearch.ItemsSource = null;
                if (DpList.Count > 0)
                {
                    frmSearch.ItemsSource = DpList;
                }
            }
            else
            {
                frmSearch.ItemsSource = null;
                if (!frmSearch.IsRefreshClick)
                {
                    MessageHelper.Show("No Data Found");
                    frmSearch.IsRefreshClick = true;
                }
            }
            frmSearch.GridControl.ShowLoadingPanel = false;
        }

        /// <summary>
        /// Scrip whose scrip-wise details are currently loaded into the grid. Changing to the
        /// second tab reloads only when param.Code differs from it.
        /// </summary>
        private string CheckingAssgndScripCd = string.Empty;
        private List<ScripwiseDet> listScripwiseDet = new List<ScripwiseDet>();

        /// <summary>
        /// Loads scrip-wise details only when moving from an existing tab to index 1, a scrip code
        /// is set, a quantity to allocate is entered, and the scrip differs from the loaded one. In
        /// every other case the grid is left as it is.
        /// </summary>
        void dxInspTabControl_SelectionChanging(object sender, DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs e)
        {
            if (e.OldSelectedIndex != -1)
                if (e.NewSelectedIndex == 1)
                    if (!string.IsNullOrWhiteSpace(param.Code))
                        if (CheckingAssgndScripCd != param.Code && param.Qty != null)
                        {
                            IsLoading = true;
                            _proxyday = ServiceFactory.CreateDayToDayClient();
                            _proxyday.getScripwisedetailsCompleted += _proxyday_getScripwisedetailsCompleted;
                            _proxyday.getScripwisedetailsAsync(param.Code);
                        }
        }

        /// <summary>
        /// The first row supplies BKDate, used by the T.D. date check, and MrktLot, used by the
        /// quantity cap and the lot splitting. The header fields are locked and the grid is reset
        /// to one row. An empty result clears the cache and leaves the grid untouched.
        /// </summary>
        void _proxyday_getScripwisedetailsCompleted(object sender, FenraTo.DayToDayProxy.getScripwisedetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyday.getScripwisedetailsCompleted -= _proxyday_getScripwisedetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out mListContainer, true))
            {
                listScripwiseDet = DeCompressor.Execute<List<ScripwiseDet>>
                                        (mListContainer[0].ListItem);

                if (listScripwiseDet.Count > 0)
                {
                    EnableDisableCntrls(false);
                    CheckingAssgndScripCd = listScripwiseDet[0].ScripCode;
                    param.BKDate = Convert.ToDateTime(listScripwiseDet[0].Bkdate);
                    param.MrktLot = listScripwiseDet[0].MrktLot;
                    ClearGrid();
                    // Types D, G and P use guided entry. TD date, holders, certificate, folio and
                    // intro are locked, while quantity and start number stay open from ClearGrid.
                    // The focus-change checks are attached exactly once by removing and then
                    // adding the handler. txtQty2 is enabled and the first cell's editor is
                    // opened.
                    if (param.TransType == "D" || param.TransType == "G"  ||
						param.TransType == "P")
                    {
                        this.gTdDate.AllowEditing = this.ghldr1.AllowEditing = this.ghldr2.AllowEditing = 
                            this.ghldr3.AllowEditing = this.gCertifcte.AllowEditing =
                            this.gFolio.AllowEditing = this.gIntroCd.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        viwDistinctiveDet.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viwDistinctiveDet_FocusedColumnChanged);
                        viwDistinctiveDet.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viwDistinctiveDet_FocusedColumnChanged);
                        this.txtQty2.IsEnabled = true;
                        Dispatcher.BeginInvoke(() => this.grdDistinctiveDet.Focus());
                        this.grdDistinctiveDet.CurrentColumn = this.grdDistinctiveDet.Columns[0];
                        grdDistinctiveDet.View.ShowEditor();
                   
                    }

                    else
                    {
                   // Other types detach the focus-change checks, disable lot splitting and open
                   // every column for free entry.
                   viwDistinctiveDet.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viwDistinctiveDet_FocusedColumnChanged);
                   this.txtQty2.IsEnabled = false;
                        foreach (GridColumn column in this.grdDistinctiveDet.Columns)
                            column.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
                else
                {
                    CheckingAssgndScripCd = string.Empty;
                }
            }
        }

        /// <summary>
        /// Adds a row after validating the focused row and the running total. The total sums Qty
        /// over the visible rows, and one empty Qty makes it null, so the exceeded check is false
        /// and the row is still added. Example: with param.Qty 500, a total of 500 is refused and a
        /// total of 400 is accepted.
        /// </summary>
        private void CreateRow()
        {
            double? tmpQtyalloc1 = 0;
            for (int i = 0; i < this.grdDistinctiveDet.VisibleRowCount; i++)
                tmpQtyalloc1 = tmpQtyalloc1 + (double?)grdDistinctiveDet.GetCellValue(i, "Qty");

            string ClCode = (string)grdDistinctiveDet.GetCellValue(viwDistinctiveDet.FocusedRowHandle, "CCLIENTCODE");
            string Cflag = (string)grdDistinctiveDet.GetCellValue(viwDistinctiveDet.FocusedRowHandle, "CFLAG");
            double? Qty = (double?)grdDistinctiveDet.GetCellValue(viwDistinctiveDet.FocusedRowHandle, "Qty");
            double? StartDist = (double?)grdDistinctiveDet.GetCellValue(viwDistinctiveDet.FocusedRowHandle, "StartDist");

            if (Qty <= 0 || !Qty.HasValue)
            {
                MessageHelper.Show("Quantity cannot be Less than or Equal to Zero", "Quantity Problem",
                                grdDistinctiveDet, grdDistinctiveDet.Columns["Qty"]);
                return;
            }
            else if (StartDist <= 0 || !StartDist.HasValue)
            {
                MessageHelper.Show("Shares Distinctive Nos. should be greater than Zero", "Distinctive Nos.",
                                grdDistinctiveDet, grdDistinctiveDet.Columns["StartDist"]);
                return;
                
            }
            else if (tmpQtyalloc1 >= param.Qty)
            {
                MessageHelper.Show("Final Quantity exceeded, cannot add new client", 
                    "Quantity Problem",
                                grdDistinctiveDet, grdDistinctiveDet.Columns["Qty"]);
                return;
            }
            else
            {
                param.Qtyallocated = tmpQtyalloc1;
                // The new row copies the TD date from the last visible row, which is read at index
                // VisibleRowCount - 1. Holders, certificate, folio and intro are copied only when
                // their repeat criterion is selected; otherwise holders become empty strings and
                // the others null. No row is added when no row is focused.
                if (viwDistinctiveDet.FocusedRowHandle >= 0)
                    listDistinctiveDet.Add(new DistinctiveNumbrs()
                    {
                        TDdate = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].TDdate,
                        Holder1 = (param.cmbRepeatCritria.Contains("Repeat Holder Name")) ?
                                (listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Holder1) : ("") ,
                        Holder2 = (param.cmbRepeatCritria.Contains("Repeat Holder Name")) ?
                                (listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Holder2) : ("") ,
                        Holder3 = (param.cmbRepeatCritria.Contains("Repeat Holder Name")) ?
                                (listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Holder3) : ("") ,

                        Certificate = (param.cmbRepeatCritria.Contains("Repeat Certificate Nos.")) ?
                                (listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Certificate) : ((string)null),

                        Folio = (param.cmbRepeatCritria.Contains("Repeat Folio Nos.")) ?
                                (listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Folio) : ((string)null),

                        IntroCode = (param.cmbRepeatCritria.Contains("Repeat Intro Code")) ?
                                (listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].IntroCode) : ((string)null),

                        NRowhandle = (viwDistinctiveDet.FocusedRowHandle < 0) ? 0 : viwDistinctiveDet.FocusedRowHandle + 1
                    });
                    
                gqty.AllowEditing = gStartDist.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // Resetting the ItemsSource to null and then back to the list makes the grid show
                // the new row and the changed editability.
                grdDistinctiveDet.ItemsSource = null;
                grdDistinctiveDet.ItemsSource = listDistinctiveDet;
                grdDistinctiveDet.View.CommitEditing();
            }
        }

        /// <summary>
        /// Adds a row from the keyboard when ShouldCreateNewRow agrees and the view has no
        /// validation error. Focus then moves to the first column of the last row.
        /// </summary>
        void viwDistinctiveDet_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            EvraNex view = sender as EvraNex;
            GridControl grid = view.Grid;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs))
                if (view.ValidationError == null)
                {
                    CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
        }            

        /// <summary>
        /// Reopens the TD date, quantity, start number, folio and intro columns and reduces the
        /// grid to one row dated today. The source is rebound so the grid redraws.
        /// </summary>
        private void ClearGrid()
        {
            try
            {
                this.gTdDate.AllowEditing = this.gqty.AllowEditing = this.gStartDist.AllowEditing =
                            this.gFolio.AllowEditing = this.gIntroCd.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                listDistinctiveDet.Clear();
                listDistinctiveDet.Add(new DistinctiveNumbrs() { TDdate = System.DateTime.Today });
                grdDistinctiveDet.ItemsSource = null;
                grdDistinctiveDet.ItemsSource = listDistinctiveDet;
            }
            catch (Exception Excp)
            {
                LDErrorWriter.WriteToErrorLog(Excp.Message, Excp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Bound as the grid source and sent on Save. Row handles are used as indexes into it
        /// throughout.
        /// </summary>
        ObservableCollection<DistinctiveNumbrs> listDistinctiveDet = new ObservableCollection<DistinctiveNumbrs>();

        /// <summary>
        /// Focuses the row under the context menu before CreateRow runs, so that row is the one
        /// validated and used for NRowhandle.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo info = viwDistinctiveDet.GridMenu.MenuInfo as GridCellMenuInfo;
            if ((info != null) && (info.Row != null)) 
                viwDistinctiveDet.FocusedRowHandle = (int)info.Row.RowHandle.Value;
            CreateRow();
            viwDistinctiveDet.MoveLastRow();
            grdDistinctiveDet.CurrentColumn = grdDistinctiveDet.Columns[0];
        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo info = viwDistinctiveDet.GridMenu.MenuInfo as GridCellMenuInfo;
            if ((info != null) && (info.Row != null))  viwDistinctiveDet.FocusedRowHandle = (int)info.Row.RowHandle.Value;
            DeleteRow();
        }

        /// <summary>
        /// After a Yes answer, deletes the focused row. The grid is never left empty: deleting the
        /// first row while it is the only one is refused with a message.
        /// </summary>
        private void DeleteRow()
        {
            ErrorWindow.Result msg = MessageHelper.Show("Would you like to Delete this Row ?",
                   "Delete Row", MsgBoxBtnType.YesNo);
            if (msg == ErrorWindow.Result.Yes)
            {
                if (viwDistinctiveDet.FocusedRowHandle == 0 & grdDistinctiveDet.VisibleRowCount == 1)
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message",
                            grdDistinctiveDet, grdDistinctiveDet.Columns["TDdate"]);
                else
                {
                    viwDistinctiveDet.DeleteRow(viwDistinctiveDet.FocusedRowHandle);
                    grdDistinctiveDet.Focus(); grdDistinctiveDet.CurrentColumn = grdDistinctiveDet.Columns[0];
                }
            }
        }        
       
        /// <summary>
        /// Tab asks for a new row only from the last visible column of the last row. Enter asks for
        /// one from any of the last six visible columns of the last row. Example: with 10 visible
        /// columns, visible indexes 4 to 9 qualify; with fewer than six columns, any column
        /// qualifies.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible &&
                    grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
            else if (e.Key == Key.Return)
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible &&
                    grid.CurrentColumn.VisibleIndex >= view.VisibleColumns.Count - 6;
            else return false;
            
        }

        private void viwDistinctiveDet_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
            {
                DeleteRow();
            }
        }                      

        private void cmbTransType_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {

        }

        /// <summary>
        /// Clears the bank code on every change and enables the bank code box only for types C and
        /// E.
        /// </summary>
        private void cmbTransType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            this.param.BnkCd = null;
            if (param.TransType == "C" || param.TransType == "E") this.txtBnkCd.IsEnabled = true;
            else this.txtBnkCd.IsEnabled = false;
        }

        private void cmbTransType_GotFocus(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// Splits Qty2 into rows of one market lot each. An empty or zero Qty2 does nothing. A
        /// value below MrktLot, not a multiple of it, or above param.Qty shows a message. Rows are
        /// generated only when the last row already has its TD date, Qty, StartDist and EndDist.
        /// </summary>
        private void txtQty2_LostFocus(object sender, RoutedEventArgs e)
        {
            if (param.Qty2 == 0 || param.Qty2 == null)
            {
                return;
            }
            else if (param.Qty2 < param.MrktLot )
            {
                MessageHelper.Show("Quantity has to be in multiples of Market Lot", "Market Lot Problem", txtQty2);
            }
            else if (param.Qty2 % param.MrktLot != 0)
            {
                MessageHelper.Show("Quantity has to be in multiples of Market Lot", "Market Lot Problem", txtQty2);
            }
            else if (param.Qty2 > param.Qty)
            {
                MessageHelper.Show("Quantity entered cannot be greater than Quantity to be allocated", "Qunatity Problem", txtQty2);
            }
            else
            {
                DateTime? TDdate = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].TDdate;
                double? Qty = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Qty;
                double? StartDist = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].StartDist;
                double? EndDist = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].EndDist;
                if (TDdate != null && Qty != null && StartDist != null && EndDist != null)
                {
                    // Runs Qty2 / MrktLot times and adds a row only while Qtyallocated ≤ Qty -
                    // MrktLot. Example: with Qty 500, MrktLot 100, 200 already allocated and Qty2
                    // 400, there are four passes. The totals reach 300, 400 and 500, and the
                    // fourth pass adds nothing.
                    for (int i = 0; i < param.Qty2 / param.MrktLot; i++)
                    {
                        if (param.Qtyallocated <= param.Qty - param.MrktLot)
                        {
                            // Each row starts one after the previous EndDist. Example: a previous
                            // row running from 1 to 100 gives a new StartDist of 101. The
                            // certificate number is the previous one plus one, or "1" when the
                            // previous one is blank or contains a letter. Folio, intro and holders
                            // are copied unchanged.
                            listDistinctiveDet.Add(new DistinctiveNumbrs()
                            {
                                TDdate = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].TDdate,
                                Qty = param.MrktLot,
                                StartDist = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].EndDist + 1,
                                EndDist = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].StartDist + listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Qty - 1,
                                Certificate = string.IsNullOrWhiteSpace(listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Certificate) ||
                                                      listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Certificate.Any(char.IsLetter) ?
                                                      "1" :
                                                      (Convert.ToInt32(listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Certificate) + 1).ToString(),
                                Folio = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Folio,
                                IntroCode = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].IntroCode,

                                Holder1 = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Holder1,
                                Holder2 = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Holder2,
                                Holder3 = listDistinctiveDet[grdDistinctiveDet.VisibleRowCount - 1].Holder3,
                                NRowhandle = (viwDistinctiveDet.FocusedRowHandle < 0) ? 0 : viwDistinctiveDet.FocusedRowHandle + 1
                            }
                            );
                            grdDistinctiveDet.ItemsSource = null;
                            grdDistinctiveDet.ItemsSource = listDistinctiveDet;
                            grdDistinctiveDet.View.CommitEditing();
                            viwDistinctiveDet.MoveLastRow();
                            // The EndDist set in the initializer is replaced here by StartDist +
                            // Qty - 1. Example: 101 + 100 - 1 = 200.
                            listDistinctiveDet[grdDistinctiveDet.View.FocusedRowHandle].EndDist = listDistinctiveDet[grdDistinctiveDet.View.FocusedRowHandle].StartDist +
                            listDistinctiveDet[grdDistinctiveDet.View.FocusedRowHandle].Qty - 1;
                            double? tmpQtyalloc = 0;
                            for (int i1 = 0; i1 < this.grdDistinctiveDet.VisibleRowCount; i1++)
                                tmpQtyalloc = tmpQtyalloc + (double?)grdDistinctiveDet.GetCellValue(i1, "Qty");

                            // The total is summed again from the grid after every added row, so
                            // the next pass checks the new allocation.
                            param.Qtyallocated = tmpQtyalloc;
                        }
                    }
                }
            }
         }
    }
}
