/*
 * Manages the allocation grid of the scrip-wise demat screen. It checks entered quantities against
 * the received quantity, adds and deletes allocation rows, fills rows automatically from
 * delivery-share lists, and moves keyboard focus between the header fields. Rows live in
 * listallocategrid, which is rebound to gridAllocateDetails after changes, and the summed NQTY
 * column is checked against param.Qty. AutoAllocation adds its rows at once, then sends one
 * asynchronous client lookup per row; each reply later patches that row's DP code, DP ID and
 * depository. Editing of the flag column is switched on and off by validateQty and by the
 * ShowingEditor handler.
 */
namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Interaction logic for ScripWiseDematDetails.xaml
    /// </summary>
    #region Using
    using System;
    using System.Collections.Generic;
    using System.ServiceModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Input;
    using System.Windows.Media;
    using DevExpress.Xpf.Core;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using AppControls;
    using DevExpress.Xpf.NavBar;
    using FenraTo.MasterProxy;
    using DevExpress.Xpf.Docking;
    using Model;
    using FenraTo.LDErrorWriter;
    using DevExpress.Xpf.Bars;
    using System.Linq;
    #endregion
    public partial class ScripWiseDematDetails : BaseControl, IBaseControl
    {        
        #region Validation
        /// <summary>
        /// Checks a quantity entered in the grid and locks or unlocks the flag column. Every
        /// failing check shows a message pointed at the NQTY column, sets gflag.AllowEditing to
        /// false and returns early. Passing every check sets AllowEditing back to true and allows
        /// focus.
        /// </summary>
        private void validateQty(double? qty)
        {
            // A null quantity fails here through the second operand, because a lifted comparison
            // with null is false; so null, zero and negative quantities all stop at this point.
            if (qty <= 0 || qty == null)
            {
               MessageHelper.Show("Share Inward Outward Quantity cannot be less than or equal to zero", "No Qty",
                     gridAllocateDetails,
                     this.gridAllocateDetails.Columns["NQTY"]);
                // Makes the quantity column a tab stop while the flag column is made read-only on
                // the next line.
                gQty.TabStop = true;
                gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                return;
            }
            
             // Sums NQTY over the visible rows only, so rows hidden by filtering are not counted.
             // A null NQTY in any row makes the lifted sum null, and the greater-than tests below
             // are then false. Example: rows of 40 and 70 give 110.
             double? currentfinalqty = 0;
            for (int i = 0; i < this.gridAllocateDetails.VisibleRowCount; i++)
            {
                currentfinalqty += ((double?)gridAllocateDetails.GetCellValue(i, "NQTY"));
            }
            // These delivery checks run only when the selection combo text contains "Check
            // Delivery"; see cmbSelctn_SelectedIndexChanged.
            if (param.ChkDlvry)
            {
                if (clcomplistDelSharesDtls.Count > 0 && (qty > 0 && qty != null))
                {
                    // Example: with param.Qty 100 and rows of 40 and 70, the total of 110 exceeds
                    // 100, so the quantity is rejected.
                    if ((currentfinalqty > param.Qty) && currentfinalqty != null && param.Qty != null)
                    {
                        MessageHelper.Show("Quantity allocated exceeds the Quantity received",
                         "Qty Exceeded",
                         gridAllocateDetails,
                         this.gridAllocateDetails.Columns["NQTY"]);
                        gflag.TabStop = true;
                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        return;
                    }
                   
                    // The allowed quantity is the absolute mismatch of the first delivery-share
                    // entry, so a mismatch of 30 or of -30 both allow at most 30. The client name
                    // in the message comes from the same entry.
                    double? remainqty = (Math.Abs(Convert.ToDouble(gridcomplistDelSharesDtls[0].Mismatch)));
                    string clname = gridcomplistDelSharesDtls[0].ClientName;

                    // Example: with remainqty 30, a qty of 45 is rejected, while a qty of 30
                    // passes and unlocks the flag column.
                    if ((qty > remainqty) && qty != null && remainqty != null)
                    {
                        MessageHelper.Show(string.Format("Total shares Delivery exceeds the actual delivery for {0}",clname),
                         "Qty Exceeded",
                         gridAllocateDetails,
                         this.gridAllocateDetails.Columns["NQTY"]);
                        gflag.TabStop = true;
                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        return;
                    }
                    else
                    {
                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        gflag.AllowFocus = true;
                    }             
                }
            }

         
                // This received-quantity check runs in every mode, so it also covers the case
                // where delivery checking is off or there are no delivery-share rows.
                if ((currentfinalqty > param.Qty) && currentfinalqty != null && param.Qty != null)
                {
                    MessageHelper.Show("Quantity allocated exceeds the Quantity received",
                   "Qty Exceeded",
                   gridAllocateDetails,
                   this.gridAllocateDetails.Columns["NQTY"]);
                    gflag.TabStop = true;
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    return;
                }
                   
                
                else
                {
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gflag.AllowFocus = true;
                }            
        }

        #endregion
        #region Methods
        #region Editvalue Changed Anonymous Funtion
        /// <summary>
        /// Clears the three cached checking strings, then sets param.ChkDlvry from whether the
        /// selection text contains "Check Delivery". A null selection leaves ChkDlvry as it was.
        /// </summary>
        private void cmbSelctn_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            checkingdirectcl = CheckingScripCd = CheckingClCd = String.Empty;
            if (param.ChkcmbSelctn != null)
                if (param.ChkcmbSelctn.Contains("Check Delivery"))
                { param.ChkDlvry = true; } else { param.ChkDlvry = false; }        
        }
       
       #region UDS-CreateRow
        /// <summary>
        /// Appends a blank allocation row after checking the focused row, unless the grid's NQTY
        /// total already reaches param.Qty. The new row's NQTY is the unallocated remainder: with
        /// param.Qty 100 and existing rows summing 60, the new row gets 40.
        /// </summary>
        private void CreateRow()
        {
            double? currentfinalqty = 0;

            for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
            {
                currentfinalqty += ((double?)gridAllocateDetails.GetCellValue(i, "NQTY"));
            }

            // Client code, flag and transfer date are read from the focused row, which is the row
            // being left when a new one is requested.
            var clientcode = (String)gridAllocateDetails.
               GetCellValue(
                   this.viewAllocateDetails.FocusedRowHandle, "CCLIENTCODE");

            var flag = (String)gridAllocateDetails.
              GetCellValue(
                  this.viewAllocateDetails.FocusedRowHandle, "CFLAG");

            var TransferDate = (DateTime?)gridAllocateDetails.
             GetCellValue(
                 this.viewAllocateDetails.FocusedRowHandle, "DEXECDATE");


            // The checks run in order and only the first failing one is reported; no row is added
            // in any failure case.
            if (string.IsNullOrWhiteSpace(clientcode))
            {
                MessageHelper.Show("Client Code Cannot be Empty", "Message",
                 gridAllocateDetails,
                 this.gridAllocateDetails.Columns["CCLIENTCODE"]);
            }
                       
            else if(flag == "1" && TransferDate ==null)
            {
                MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y",  "Transfer Date Problem",
                gridAllocateDetails,
                this.gridAllocateDetails.Columns["DEXECDATE"]);
              
            }

            else if (currentfinalqty >= param.Qty)
            {
                // Uses >= so that a fully allocated grid, whose total equals param.Qty, cannot get
                // a row with zero quantity.
                MessageHelper.Show("Final Quantity exceeded, cannot add new client", "Quantity Problem",
               gridAllocateDetails,
               this.gridAllocateDetails.Columns["NQTY"]);
            }

            else
            {
                // With no focused row (a negative handle) nothing is added, but the grid is still
                // rebound and editing committed below. Inside this branch the handle is
                // non-negative, so NRowhandle is the focused handle plus one.
                if (this.viewAllocateDetails.FocusedRowHandle >= 0)
                {
                    // Client code and name start as single spaces and CFLAG starts as "2".
                    listallocategrid.Add(new modScripWiseDematDetails()
                    {
                        CCLIENTCODE = " ",
                        CCLIENTNAME = " ",
                        CDCCODE = "",
                        CDCNAME = "",
                        CDPCode ="",
                        CDPID = " ",
                        CFLAG = "2",
                        CDESC = " ",
                        NQTY = param.Qty - currentfinalqty,
                        NRowhandle = this.viewAllocateDetails.FocusedRowHandle < 0 ? 0 : this.viewAllocateDetails.FocusedRowHandle + 1
                    });
                }
                // Assigning the list to ItemsSource again rebinds the grid so the added row
                // appears.
                gridAllocateDetails.ItemsSource = listallocategrid;
                gridAllocateDetails.View.CommitEditing();
            }
            
        }

        /// <summary>
        /// Decides whether a key press on the last visible row should start a new row; the flag
        /// column never does. Tab qualifies only on the last visible column, and Return on any of
        /// the last four. Example: with 8 visible columns, Return qualifies at visible indexes 4
        /// through 7.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn.FieldName != "CFLAG")
            {
            
                if (e.Key == Key.Tab)
                   return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
                else if (e.Key == Key.Return)
                    return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && !(grid.CurrentColumn.VisibleIndex < view.VisibleColumns.Count - 4);
                else
                    return false;
            }
            else
                return false;
        }       
        
        #endregion
        /// <summary>
        /// Rebuilds the allocation rows by handing out param.Qty to delivery-share entries that
        /// have a positive mismatch and a positive delivered quantity, in DEMAT order, until the
        /// quantity runs out. The first account selection reads _listDelSharesDtls; any other
        /// selection reads _hiddenlistDelSharesDtls.
        /// </summary>
        private void AutoAllocation()
        {
            List<NotionalProfitLossDerEntity> autoAllocateDtls = new List<NotionalProfitLossDerEntity>();

                // The grid is detached while the list is cleared and refilled.
                this.gridAllocateDetails.ItemsSource = null;
                if (cmbaccntselctn.SelectedIndex == 0)
                    autoAllocateDtls = _listDelSharesDtls.Where(p => p.Mismatch > 0 && p.DelQty > 0).OrderBy(p => p.DEMAT).ToList();
                else
                    autoAllocateDtls = _hiddenlistDelSharesDtls.Where(p => p.Mismatch > 0 && p.DelQty > 0).OrderBy(p => p.DEMAT).ToList();
                       
                listallocategrid.Clear();

                // qty is the amount not yet allocated, and each row takes the smaller of its
                // mismatch and qty. Example: param.Qty 100 with mismatches 60, 30 and 50 gives
                // rows of 60, 30 and 10; qty then reaches 0 and later entries add nothing. A null
                // param.Qty adds no rows.
                double? qty = param.Qty;
                int i = 0;
                string lcdpcode = string.Empty;
                string lcDpid = string.Empty;

                string lcFlag = string.Empty;
                // lcdpcode, lcDpid, lcFlag and lnProduct are captured by every reply handler of
                // one call, so each handler overwrites them before reading them.
                int lnProduct = 0;

                // Only the text before the first comma of the exchange box's display text is
                // compared in the reply handlers.
                string tcSelectedExchange = this.leExchBookType.DisplayText.Split(',')[0];

                _AutoAlloccl = new List<CLDetMasterSC>();
                if (autoAllocateDtls.Count > 0)
                {
                    foreach (NotionalProfitLossDerEntity cd in autoAllocateDtls)
                    {
                        // Once qty reaches zero, the remaining entries add no row and send no
                        // lookup.
                        if (qty > 0)
                        {
                            listallocategrid.Add(new modScripWiseDematDetails()
                            {
                                CCLIENTCODE = cd.ClientCode,
                                CCLIENTNAME = cd.ClientName,
                                CDCCODE = " ",
                                CDCNAME = " ",
                                CDPCode = "",
                                CDPID = "",
                                CFLAG = "2",
                                CDESC = "",
                                NQTY =  cd.Mismatch < qty ? cd.Mismatch : qty,
                                CBrCd = cd.BrCode,
                                NRowhandle = this.viewAllocateDetails.FocusedRowHandle < 0 ? 0 : this.viewAllocateDetails.FocusedRowHandle + 1
                            });
                            // Rebinds after each added row so the grid shows rows as they are
                            // created.
                            gridAllocateDetails.ItemsSource = listallocategrid;


                            // Subtracts the same amount that was just put into the row's NQTY.
                            qty = qty - ( cd.Mismatch < qty ?  cd.Mismatch : qty );

                            #region AutoAllocation For Particular Client
                            // Each row gets a new proxy, so each handler is attached to its own
                            // proxy and receives only that row's reply.
                            _ClientProxy = ServiceFactory.CreateMasterClient();
                            // i counts the lookups sent and is passed with each request; it is
                            // reset to 0 after the loop.
                            i++;
                            // rowIndex is captured now, while the new row is last in the list,
                            // because the reply arrives later, after more rows may have been
                            // added.
                            int rowIndex = listallocategrid.Count - 1;
                            _ClientProxy.getClientSearchbyClientCodeCompleted +=
                                (s1, e1) =>
                                {

                                    // A failed lookup leaves the row with the empty DP code and ID
                                    // it was created with.
                                    if (e1.Error == null)
                                    {
                                        // Only the first returned client record is used; First
                                        // throws if the reply holds no records.
                                        List<CLDetMasterSC> lcRows = ClientRows(e1.Result);
                                        #region Map CDPCode adn CDPId
                                        lcdpcode = lcRows.First().DPCode;
                                        lcDpid = lcRows.First().DPID;
                                        #endregion
                                        lcFlag = lcRows.First().CFLAG;

                                        // True when the client flag is "P" and either the exchange
                                        // prefix is "D" or "I" or the DP code is one of the listed
                                        // codes.
                                        bool chkrowToAutoAllctn = (((
                                                   tcSelectedExchange == "D" ||
                                                   tcSelectedExchange == "I" ||
                                                   lcdpcode == "12002600" ||
                                                   lcdpcode == "IN303405" ||
                                                   lcdpcode == "1203320000024640") &&
                                                   lcFlag == "P"));

                                        // lnProduct is reset to 0 for each reply, so a reply that
                                        // matches no rule does not keep its DP details.
                                        lnProduct = 0;
                                        // Any matching rule sets lnProduct to 1. The later rules
                                        // test only the DP code, or the DP code and DP ID
                                        // together, and do not require flag "P".
                                        if (chkrowToAutoAllctn)
                                            lnProduct = 1;
                                        else if ((lcdpcode == "12036000" ||
                                            lcdpcode == "IN301348"))
                                            lnProduct = 1;
                                        else if ((lcdpcode == "12056400" && lcDpid == "1205640008104978"))
                                            lnProduct = 1;
                                        else if ((lcdpcode == "12020900" && lcDpid == "1202090001876392"))
                                            lnProduct = 1;

                                        #region Map CDPCode adn CDPId Continues
                                        // Each handler captures the list index of the row added
                                        // for its own client, so every reply targets that row.
                                        listallocategrid[
                                         this.viewAllocateDetails.DataControl.GetHandleByListIndex(rowIndex)].CDPCode = lcdpcode;
                                        listallocategrid[
                                        this.viewAllocateDetails.DataControl.GetHandleByListIndex(rowIndex)].CDPID = lcDpid;
                                        #endregion
                                        // When the details are kept, the depository follows the DP
                                        // ID: an ID starting with "IN" gives "NSDL" and any other
                                        // ID gives "CDSL".
                                        if (lnProduct == 1)
                                        {
                                            listallocategrid[
                                              this.viewAllocateDetails.DataControl.GetHandleByListIndex(rowIndex)].gvnDepository = lcDpid.StartsWith("IN") ? "NSDL" : "CDSL";
                                        }
                                        else
                                        {
                                            // Otherwise the DP code and ID just written are
                                            // cleared again, together with the depository.
                                            listallocategrid[
                                          this.viewAllocateDetails.DataControl.GetHandleByListIndex(rowIndex)].CDPCode = "";
                                            listallocategrid[
                                            this.viewAllocateDetails.DataControl.GetHandleByListIndex(rowIndex)].CDPID = "";
                                            listallocategrid[
                                                this.viewAllocateDetails.DataControl.GetHandleByListIndex(rowIndex)].gvnDepository = "";
                                        }
                                    }
                                };
                            // The loading state is raised before each lookup is sent.
                            this.IsLoading = true;
                            // The client code is the search key, and the lookup counter i is
                            // passed as the last argument.
                            _ClientProxy.getClientSearchbyClientCodeAsync(cd.ClientCode, "", i);
                            #endregion
                        }

                    }
                    i = 0;
                }
                else
                    listallocategrid.Clear();
        }
        #endregion
        #region KeyDown Events

        #endregion
        #region Autotab events & Keydown Events
        /// <summary>
        /// Checking the auto-allocation box rebuilds the rows and opens the editor in the second
        /// column. Unchecking it does nothing, so rows already allocated remain.
        /// </summary>
        private void chkautoalctn_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
            {
                AutoAllocation();
              
                gClCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[1];
                this.gridAllocateDetails.View.ShowEditor();
            }
        }
        
        /// <summary>
        /// A DP ID starting with "IN" selects the first entry of both the preference and depository
        /// combos, and any other non-blank ID selects the second. Null or blank input changes
        /// nothing; changecombo keeps the latest text.
        /// </summary>
        private void txtDPID_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                changecombo = (e.NewValue).ToString();
                if (!string.IsNullOrWhiteSpace(changecombo))
                {
                if (changecombo.StartsWith("IN")) { cmbprfrnce.SelectedIndex = cmbDepo.SelectedIndex = 0; } else { cmbprfrnce.SelectedIndex = cmbDepo.SelectedIndex = 1; };
            }
            }
        }

        /// <summary>
        /// Focus moves are queued on the dispatcher, so they run after the current key event has
        /// finished.
        /// </summary>
        private void txtDesc_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    chkaloctqty.Focus();

                }));


        }

        /// <summary>
        /// Tab jumps to the received-from field only while it is enabled; otherwise Tab behaves
        /// normally.
        /// </summary>
        private void txtISINCd_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                if (txtReceivedfrm.IsEnabled)
                    MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    txtReceivedfrm.Focus();

                }));
            }
        }

        private void txtqty_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    txtDesc.Focus();

                }));


        }

        /// <summary>
        /// Together with txtqty_KeyDown and txtDesc_KeyDown, Tab moves from the DP code to the
        /// quantity, then the description, then the allocate-quantity check box.
        /// </summary>
        private void txtDpCd_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    txtqty.Focus();

                }));


        }

        private void viewAllocateDetails_KeyDown(object sender, KeyEventArgs e)
        {
            

            // The Delete key deletes the focused allocation row after confirmation.
            if (e.Key == Key.Delete)
            {
                DeleteRow();
            }
        }

        /// <summary>
        /// Asks for confirmation, then removes the focused row unless it is the only row left.
        /// After deleting, focus returns to the grid at its first column.
        /// </summary>
        private void DeleteRow()
        {
            if (MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.YesNo) == ErrorWindow.Result.Yes)
            {
               
                // Only the single-row case at handle 0 is blocked; deleting handle 0 while other
                // rows exist is allowed.
                if ((this.viewAllocateDetails.FocusedRowHandle == 0) && (this.gridAllocateDetails.VisibleRowCount == 1))
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message",
                  gridAllocateDetails,
                  this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                    return;
                }

                    this.viewAllocateDetails.DeleteRow(this.viewAllocateDetails.FocusedRowHandle);


                this.gridAllocateDetails.Focus();
                this.gridAllocateDetails.CurrentColumn =
                       this.gridAllocateDetails.Columns[0];
          }
        }


        private void dtShareio_KeyDown(object sender, KeyEventArgs e)
        {

            if (e.Key == Key.Tab)

                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    cmbaccntselctn.Focus();

                }));

        }

        private void txtDirectCl_KeyDown(object sender, KeyEventArgs e)
        {
            // Tab jumps to the depository combo only when no direct client is set.
            if (e.Key == Key.Tab && string.IsNullOrWhiteSpace(param.DirectCl))
            {
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    cmbDepo.Focus();

                }));

            }

        }

        private void chkaloctqty_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Tab)
            {
                // The check box is enabled before focusing it, because a disabled WPF control
                // cannot take focus.
                chkautoalctn.IsEnabled = true;
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    chkautoalctn.Focus();

                }));

            }
        }

        private void cmbDepo_KeyDown(object sender, KeyEventArgs e)
        {
            

            // On any key, enables and focuses the quantity field when a direct client is set or
            // the first client's code starts with "Br-". listclients[0] is read only when no
            // direct client is set, and it must exist then.
            if (!string.IsNullOrWhiteSpace(param.DirectCl) || listclients[0].Code.StartsWith("Br-"))
            {
                txtqty.IsEnabled = true;
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() =>
                {
                    txtqty.Focus();
                }));
            }
        }

        private void gcdpcd_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            // Opens a modal floating list of DP code/ID pairs from listgridclients, with the first
            // pair preselected and a background taken from the theme colour resource named after
            // the current theme; closing it calls AnonymousMethod1.
            ListBoxEdit lcList = new ListBoxEdit()
            {
                ItemsSource = listgridclients,
                DisplayMember = "DPCodeandID",
                SelectedIndex = 0,
                Background = ((System.Windows.Media.SolidColorBrush)Application.Current.Resources["ThemeColor_" + DevExpress.Xpf.Core.ThemeManager.ApplicationThemeName]),
            };
            DialogClosedDelegate lcEmailClosedDel = dialogResult => { AnonymousMethod1(dialogResult, lcList); };
            FloatingContainer.ShowDialogContent(lcList, this.gridAllocateDetails.View, new Size(250, 200), new FloatingContainerParameters() { ClosedDelegate = lcEmailClosedDel, Title = "Select Dp Code/ID", ShowModal = true });
        }

        /// <summary>
        /// Copies the chosen DP code and ID onto the focused row, sets the depository from the ID
        /// prefix, then moves to column 6 and opens its editor. Returns false when nothing is
        /// selected, or when an exception occurs, which is logged.
        /// </summary>
        private bool AnonymousMethod1(bool? DialogResult, ListBoxEdit lcListBox)
        {
                try
                {
                    // The editor is shown before the selection is checked, so the focused cell is
                    // in edit mode even when nothing was chosen.
                    this.gridAllocateDetails.View.ShowEditor();
                    if (lcListBox.EditValue == null)
                    {
                        return false;
                    }
                    // listallocategrid is indexed directly by the focused row handle.
                    listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = ((Model.CLDetMasterSC)lcListBox.SelectedItem).DPCode;
                    listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = ((Model.CLDetMasterSC)lcListBox.SelectedItem).DPID;

                    listallocategrid[gridAllocateDetails.View.FocusedRowHandle].gvnDepository = ((Model.CLDetMasterSC)lcListBox.SelectedItem).DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                    this.gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[6];
                    this.gridAllocateDetails.View.ShowEditor();

                    return true;
                }
                catch (Exception ex)
                {
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                    return false;
                }
        }

        private void geclient_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            clientGridUDS();
        }


        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // If the context menu was opened on a row, that row is focused first, so CreateRow
            // checks that row; afterwards the last row's first column gets focus.
            DevExpress.Xpf.Grid.GridCellMenuInfo gridcellmenuinfo = ((DevExpress.Xpf.Grid.DataControlPopupMenu)viewAllocateDetails.GridMenu).MenuInfo as GridCellMenuInfo;
            if (gridcellmenuinfo != null && gridcellmenuinfo.Row != null)
                viewAllocateDetails.FocusedRowHandle = gridcellmenuinfo.Row.RowHandle.Value;
            CreateRow();
            viewAllocateDetails.MoveLastRow();
            gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[0];
        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Focuses the row under the context menu, when there is one, so DeleteRow acts on it.
            DevExpress.Xpf.Grid.GridCellMenuInfo gridcellmenuinfo = ((DevExpress.Xpf.Grid.DataControlPopupMenu)viewAllocateDetails.GridMenu).MenuInfo as GridCellMenuInfo;
            if (gridcellmenuinfo != null && gridcellmenuinfo.Row != null)
                viewAllocateDetails.FocusedRowHandle = gridcellmenuinfo.Row.RowHandle.Value;
            DeleteRow();

        }
        #region UDS-Showing Editor Event
        /// <summary>
        /// Blocks editors row by row. The DC code and DP code cells are read-only for rows whose
        /// CODE starts with "Br-", and the flag cell is read-only for other rows that have neither
        /// a DP code nor a DP ID. Negative handles, rows that are not the model type and rows with
        /// a null CODE are left alone.
        /// </summary>
        private void viewAllocateDetails_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if(e.RowHandle <0)
                return;

            if(e.Row != null)
            {
                var fieldname = e.Column;
                var row = e.Row as Model.modScripWiseDematDetails;              
                        
                        if (row == null || row.CODE == null)
                            return;

                        if ((fieldname.FieldName == "CDCCODE" || fieldname.FieldName == "CDPCode"))
                        {
                            if (row.CODE.StartsWith("Br-"))
                                e.Cancel = e.Handled = true;
                        }
                        if (fieldname.FieldName == "CFLAG")
                            if (string.IsNullOrWhiteSpace(row.CDPCode) && string.IsNullOrWhiteSpace(row.CDPID) && !row.CODE.StartsWith("Br-"))
                            {
                                // This switches AllowEditing off for the whole flag column, not
                                // only this row; validateQty can switch it back on.
                                gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                e.Cancel = e.Handled = true;
                            }
                        

                                
            }
        }
        #endregion
        #endregion
        #endregion
    }
}
