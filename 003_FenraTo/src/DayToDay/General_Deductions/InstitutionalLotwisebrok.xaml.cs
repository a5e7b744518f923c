/*
 * Shows institutional trade rows handed in by the caller in a grid, computes revised brokerage for
 * them on a service, and then saves the result. The constructor stores the list, trade date and
 * menu option, wires the button bar, starts two async lookups for brokerage slab codes and
 * products, and builds the grid columns. The menu option picks one of two layouts: a bulk layout
 * with client, product and slab choices, or a lot-wise layout that takes only an amount. Refresh
 * checks the inputs, then serializes, compresses and uploads the trade list as a file; on upload
 * completion the service computes revised rows, which become the grid source and are kept in
 * _listRevClient. OK uploads _listRevClient the same way, and the lbOkclick flag makes the upload
 * callback call the save method instead, so OK depends on an earlier Refresh having filled that
 * list.
 */
#region NameSpaces
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using Model;
using FenraTo.DayToDayProxy;
using System.Reflection;
using FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Controls;
using System.Globalization;
#endregion

namespace FenraTo.DayToDay.General_Deductions
{
    using LDErrorWriter = FenraTo.LDErrorWriter.LDErrorWriter;

    public partial class InstitutionalLotwisebrok : BaseControl, IBaseControl
    {

        #region variable declaration
        /// <summary>
        /// Trade rows received from the caller. They are shown in the grid and uploaded by Refresh
        /// to compute revised brokerage.
        /// </summary>
        private List<Institutionalsumm> _listClient;
        /// <summary>
        /// Revised rows returned by the compute calls. They are assigned only in the get callbacks
        /// and uploaded by OK for saving.
        /// </summary>
        private List<Institutionalsumm> _listRevClient;
        /// <summary>
        /// The two brokerage type choices, "Rs." and "%", bound to cboSpecialbrok.
        /// </summary>
        private List<SpecialBrok> _listspecbrok;
        private List<BrokCodeMasterSC> _BrokJobbingMasterSC;
        /// <summary>
        /// Products returned by the service and bound to leProduct. In bulk mode the selected
        /// product id is sent with both compute and save calls.
        /// </summary>
        private List<ProductMasterDetailSC> _getProductDetails;
        
        /// <summary>
        /// A single client search popup, reused on every search. Its grid columns are rebuilt by
        /// GridColumngenerator(true) each time it opens.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        string p_Error = string.Empty;
        /// <summary>
        /// Name of the uploaded file. The same name is passed to the service calls after upload, so
        /// both sides refer to the same payload.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Menu option from the caller. Comparing it with the two BulkBrok names picks the layout,
        /// the validation rules and the service methods.
        /// </summary>
        string tcOptionname = string.Empty;
        /// <summary>
        /// Trade date text. It is parsed with the dd/MM/yyyy pattern under en-GB before the bulk
        /// service calls.
        /// </summary>
        string lcTrandate = string.Empty;
        /// <summary>
        /// Client code seen at the previous validation. It stops the same code from being checked
        /// again when focus leaves the field twice.
        /// </summary>
        string _OldClientCode = string.Empty;
        /// <summary>
        /// Branch of the chosen client, filled by the search popup or by validation.
        /// </summary>
        string tcBranchcode = string.Empty;
        /// <summary>
        /// Host window passed to the constructor. It is closed after a successful save.
        /// </summary>
        BaseDXWindow dxZoom = null;
        public Boolean lbFormclose = false;
        /// <summary>
        /// Set only by OK. It decides whether the upload callback saves or computes, and which
        /// button comes back on after an error.
        /// </summary>
        public Boolean lbOkclick = false;
        /// <summary>
        /// Tells the shared getcheckedclient callback where the results go: true fills the search
        /// popup, false writes the first match into the client field.
        /// </summary>
        private bool lbcalledfromsearch = false;
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Day-to-day service client. It is replaced with a new client before most calls, so
        /// completion handlers unsubscribe from whichever client made the latest call.
        /// </summary>
        DayToDayServiceClient loInstsumm = null;
        Uploader objUploader = null;
        /// <summary>
        /// Builds grid columns from pipe-separated token strings.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        #endregion

        #region Constructor
        /// <summary>
        /// _listInst becomes the grid's row list, tdtrandate must be in dd/MM/yyyy form, and
        /// tcMenuoption picks the bulk or lot-wise layout.
        /// </summary>
        public InstitutionalLotwisebrok(List<Institutionalsumm> _listInst, string tdtrandate, string tcMenuoption, BaseDXWindow dxZoom = null)
        {
            InitializeComponent();
            if (dxZoom != null) this.dxZoom = dxZoom;
            _CurrActionControl = btnBasic;
            AllowMultipleInstance = false;

            _listClient = new List<Institutionalsumm>();
            _BrokJobbingMasterSC = new List<BrokCodeMasterSC>();
            _getProductDetails = new List<ProductMasterDetailSC>();
            // The caller's list replaces the empty one created above. The grid and the uploads
            // therefore work on the caller's list object itself.
            _listClient = _listInst;
            _listClient.OrderBy(p => p.icClientcode);
            lcTrandate = tdtrandate;
            tcOptionname = tcMenuoption;
            // tcOptionname is already set at this point, because GridColumngenerator reads it to
            // choose the column layout.
            ActionFunction();
            Fillcombo();
            GridColumngenerator();
            // Bulk layout: shows the client, product and slab groups with the brokerage type
            // combo. The three inputs start disabled until their checkboxes enable them.
            if (tcOptionname.Equals("britsmbreak1435_BulkBrok") || tcOptionname.Equals("britsmbreak1437_BulkBrok"))
            {
                gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcSearch_SearchDone);
                gcSearch.Closed += new EventHandler(gcSearch_Closed);
                this.grpClient.Visibility = ctxtClientcode.Visibility =
                lblClient.Visibility = Clientgrp.Visibility = grpProduct.Visibility =
                lblProduct.Visibility = Productgrp.Visibility = grpBrokslab.Visibility =
                cboSpecialbrok.Visibility = lblBrok.Visibility = Brokgrp.Visibility = lblBrokslab.Visibility = Visibility.Visible;
                ctxtClientcode.IsEnabled = leProduct.IsEnabled = leBrok.IsEnabled = false;
                grpClient.Height = grpProduct.Height;
            }
            else
            {
                // Lot-wise layout: hides the brokerage type combo and its labels, so only the
                // amount is entered.
                grpSelection.Header = "Selection Criteria ";
                cboSpecialbrok.Visibility = lblBrok.Visibility = lblProduct.Visibility = Visibility.Collapsed;
            }
        }
        #endregion

        #region Action function
        /// <summary>
        /// Routes the button bar's OK, Refresh and Clear actions to the handlers below, passing
        /// null sender and args. At start Basic is on and Final is off; the compute callbacks turn
        /// Final on once revised rows exist.
        /// </summary>
        private void ActionFunction()
        {
            btnBasic.OkFunc = () =>
            {
                btnOk_Click(null, null);
                return true;
            };
            btnBasic.RefreshFunc = () =>
            {
                btnRefresh_Click(null, null);
                return true;
            };
            btnBasic.ClearDataFunc = () =>
            {
                Cleardata(null, null);
                return true;
            };
            btnBasic.EnableButton(ButtonType.Basic, true);
            btnBasic.EnableButton(ButtonType.Final, false);
        }
        #endregion

        #region Combo fill
        /// <summary>
        /// Fills the brokerage type combo, sets the initial amount mask and starts two async loads.
        /// The slab codes and the products arrive later in their completed handlers, and each
        /// handler unsubscribes itself.
        /// </summary>
        private void Fillcombo()
        {
            _listspecbrok = new List<SpecialBrok>();
            _listspecbrok.Add(new SpecialBrok() { SpecBrok = "Rs." });
            _listspecbrok.Add(new SpecialBrok() { SpecBrok = "%" });

            cboSpecialbrok.ValueMember = "SpecBrok";
            cboSpecialbrok.DisplayMember = "SpecBrok";
            // Index 1 is the "%" entry. The six-decimal mask below matches the mask that
            // cboSpecialbrok_Editvaluechanged sets for "%".
            cboSpecialbrok.SelectedIndex = 1;
            cboSpecialbrok.ItemsSource = _listspecbrok;
            ntxtAmount.Mask = "#,##0.000000";
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
            _MasterProxy.getBrokCodeMasterAsync(1);
            loInstsumm = ServiceFactory.CreateDayToDayClient();
            loInstsumm.getProductCompleted += new EventHandler<getProductCompletedEventArgs>(loInstsumm_getProductCompleted);
            loInstsumm.getProductAsync();
        }
        #endregion

        #region Copied from Displaytrn
        /// <summary>
        /// Each token string holds one pipe-separated entry per column, in the same order, so all
        /// six must have the same count. The search layout has 4 columns, the bulk layout 15 and
        /// the lot-wise layout 22.
        /// </summary>
        private void GridColumngenerator(bool lbSearch = false)
        {
            string captToken = string.Empty;
            string widthToken = string.Empty;
            string displayFormatter = string.Empty;
            string idToken = string.Empty;
            string fixedToken = string.Empty;
            string DummyCol = string.Empty;

            if (lbSearch)
            {
                captToken = "Client Code|Client Name|Client Branch|Client Terminal Detail";
                widthToken = "150|250|120|120";
                displayFormatter = "C|C|C|C";
                idToken = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|CTERMINALID";
                fixedToken = "Y|Y|Y|Y";
                DummyCol = "N|N|N|N";
            }
            else
            {
                if (tcOptionname.Equals("britsmbreak1435_BulkBrok") || tcOptionname.Equals("britsmbreak1437_BulkBrok"))
                {
                    captToken = "Exch.|Book Type|Settle|Client Code|Client Name|Scrip Code|Scrip name|Quantity|B/S|Market|Net Rate|Rowstate|Turn Flag|Productcode|Inst Mark";
                    widthToken = "50|100|70|80|200|70|180|80|30|90|90|20|80|90|50";
                    displayFormatter = "C|C|N|C|C|C|C|NI|C|N4|N4|C|C|N|N";
                    fixedToken = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|N";
                    DummyCol = "N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N";
                    // The Rowstate column's id is a single space, so it is not bound to a row
                    // field.
                    idToken = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icScripcode|icScripname|inQuantity|icBuysell|inMarketrat|inFinalrate| |icTurnbrok|inProductcode|inInstMark";
                }
                else
                {
                    captToken = "Exch.|Book Type|Settle|Client Code|Client Name|Scrip Code|Scrip name|/Price|Option Type|Quantity|Market|Total Brok|Revised Total Brok|Net Rate|Revised Net Rate|Value Brok|B/S|Lot Qty|Opt Brok|Fut. Brok|Net4|Lot Qty";
                    widthToken = "50|80|60|80|120|100|120|80|60|80|100|100|100|100|90|90|40|80|80|80|80|60";
                    displayFormatter = "C|C|N|C|C|C|C|N4|C|N4|N4|N4|N4|N4|N4|N4|C|N4|C|C|C|N";
                    fixedToken = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y";
                    DummyCol = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    idToken = "icExchCode|icBooktype|inVallan|icClientcode|icClientname|icScripcode|icScripname|inStrikeprice|icOptiontype|inQuantity|inMarketrat|inTotbrok|nRevisedtotbrok|inFinalrate|nRevisedNetrate|nBrokpshar|icBuysell|nLotquantity|cOptcontractbroke|cFutcontractbrok|icNet4|nLotquantity";
                }
            }
            // The grid columns are rebuilt on every call. A search call puts client columns on
            // the popup grid, and the trade list is then set back as the trade grid's source.
            grdColumnGenerate.Generate(captToken, idToken, fixedToken, widthToken, displayFormatter, DummyCol, lbSearch ? gcSearch.GridControl : grConBrok, "", false, "", "");
            grConBrok.ItemsSource = _listClient;
        }
        #endregion

        #region Search Call backs
        /// <summary>
        /// Turns the clicked radio label into a filter for the client lookup. "All" becomes
        /// "Refresh", "0-9" is passed unchanged, and any other label such as "A" becomes "A%". The
        /// flag makes the callback fill the popup grid.
        /// </summary>
        void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                lbcalledfromsearch = true;
                string tcRadiovalue = ((ContentControl)sender).Content.ToString();

                if (tcRadiovalue == "All")
                {
                    tcRadiovalue = "Refresh";
                }
                else if (tcRadiovalue == "0-9")
                {
                    tcRadiovalue = "0-9";
                }
                else
                {
                    tcRadiovalue = tcRadiovalue + '%';
                }
                gcSearch.GridControl.ShowLoadingPanel = true;
                // A new client is created for each lookup and the completed handler is attached to
                // it. The callback then unsubscribes from that same instance.
                loInstsumm = ServiceFactory.CreateDayToDayClient();
                loInstsumm.getcheckedclientCompleted += new EventHandler<getcheckedclientCompletedEventArgs>(loInstsumm_getcheckedclientCompleted);
                loInstsumm.getcheckedclientAsync(tcRadiovalue, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                gcSearch.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// On a confirmed selection, copies the selected row's OOWNCODE into the client field and
        /// its BRCODE into tcBranchcode, then hides the popup. With no row selected, the cast gives
        /// null and the exception is caught and logged.
        /// </summary>
        void gcSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getClientlisttable gethand = gcSearch.GridControl.SelectedItem as getClientlisttable;
                    ctxtClientcode.Text = gethand.OOWNCODE;
                    tcBranchcode = gethand.BRCODE;
                    gcSearch.Hide();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Hides the popup when it closes.
        /// </summary>
        void gcSearch_Closed(object sender, EventArgs e)
        {
            try
            {
                if (gcSearch != null) gcSearch.Hide();
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Helper method to fire search methods
        /// <summary>
        /// Prepares and opens the client search popup. The handler is removed before it is added so
        /// that repeated opens keep a single subscription.
        /// </summary>
        private void searchMethod()
        {
            gcSearch.IsRefreshClick = false;
            gcSearch.RadioButtonChecked -= new EventHandler(gc_RadioButtonChecked);
            gcSearch.RadioButtonChecked += new EventHandler(gc_RadioButtonChecked);
            // Besides building the client columns on the popup grid, this call sets the trade
            // grid's source back to _listClient. Any revised rows on screen are replaced by the
            // original rows.
            GridColumngenerator(true);
            gcSearch.ShowDialog();
        }
        #endregion

        #region Search click methods
        /// <summary>
        /// Clears the client field before searching, so a new pick is written into an empty field.
        /// </summary>
        void seClientBOID_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            ctxtClientcode.Text = string.Empty;
            lbcalledfromsearch = true;
            searchMethod();
        }

        void seBranchBOID_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            searchMethod();
        }
        #endregion

        #region Event handling methods
        /// <summary>
        /// Ticking the client box enables the client code and disables the product choice, the
        /// product box, the amount and the brokerage type. Unticking it reverses each of these.
        /// </summary>
        private void chkClient_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            ctxtClientcode.IsEnabled = chkClient.IsChecked == true ? true : false;
            leProduct.IsEnabled = chkProduct.IsEnabled = ntxtAmount.IsEnabled = cboSpecialbrok.IsEnabled = chkClient.IsChecked == true ? false : true;
        }

        /// <summary>
        /// Ticking the slab box enables only the slab list and disables the product, amount, type
        /// and client inputs. Unticking it reverses each of these.
        /// </summary>
        private void chkBrokSlab_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            leBrok.IsEnabled = chkBrokSlab.IsChecked == true ? true : false;
            leProduct.IsEnabled = chkProduct.IsEnabled = ntxtAmount.IsEnabled = cboSpecialbrok.IsEnabled = chkClient.IsEnabled = ctxtClientcode.IsEnabled = chkBrokSlab.IsChecked == true ? false : true;
        }

        /// <summary>
        /// Ticking the product box enables only the product list and disables the slab, amount,
        /// type and client inputs. Unticking it reverses each of these.
        /// </summary>
        private void chkProduct_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            leProduct.IsEnabled = chkProduct.IsChecked == true ? true : false;
            chkBrokSlab.IsEnabled = leBrok.IsEnabled = ntxtAmount.IsEnabled = cboSpecialbrok.IsEnabled = chkClient.IsEnabled = ctxtClientcode.IsEnabled = chkProduct.IsChecked == true ? false : true;
        }

        private void leBrok_Keydown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space && ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).IsEnabled == false)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }

        /// <summary>
        /// Checks the client code only on lost-focus validation, only when it is non-empty, and
        /// only when it differs from the last value seen. The last value is updated on every
        /// validation event.
        /// </summary>
        void seClientBOID_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (!string.IsNullOrEmpty(ctxtClientcode.Text))
                {
                    if (_OldClientCode != ctxtClientcode.Text)
                    {
                        // The loading state set here is cleared in
                        // loInstsumm_getcheckedclientCompleted.
                        base.IsLoading = true;
                        Validateclient(ctxtClientcode.Text);
                    }
                }
            }
            _OldClientCode = ctxtClientcode.Text;
        }

        private void leBrok_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
        }

        /// <summary>
        /// "%" keeps six decimals, for example 0.125 is shown as 0.125000. The other choice, "Rs.",
        /// uses two decimals.
        /// </summary>
        private void cboSpecialbrok_Editvaluechanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (e.NewValue == "%")
            {
                ntxtAmount.Mask = "#,##0.000000";
            }
            else
            {
                ntxtAmount.Mask = "#,##0.00";
            }
           
        }
        /// <summary>
        /// Checks the inputs, then uploads the current trade list so the service can compute
        /// revised brokerage. The result comes back through objUploader_FileUploadCompleted.
        /// </summary>
        private void btnRefresh_Click(object sender, BasicButtonArgs e)
        {
            #region Validation for Bulk Brokerage
            if (tcOptionname.Equals("britsmbreak1435_BulkBrok") || tcOptionname.Equals("britsmbreak1437_BulkBrok"))
            {
                // Bulk mode with no box ticked needs an amount above zero and a brokerage type.
                // With any box ticked, only the slab and product lists are checked, each only when
                // its box is ticked.
                if (chkBrokSlab.IsChecked == false && chkProduct.IsChecked == false && chkClient.IsChecked == false)
                {
                    if ((ntxtAmount.Text == null || ntxtAmount.Text == "") )
                    {
                        MessageHelper.Show("Enter Brokerage amount", "Validation Error", ntxtAmount); return;
                    }
                    else if (Convert.ToDouble(ntxtAmount.Text) <= 0)
                    {
                        MessageHelper.Show("Brokerage amount cannot be Zero", "Validation Error", ntxtAmount); return;
                    }
                    if (string.IsNullOrWhiteSpace(cboSpecialbrok.Text))
                    {
                        MessageHelper.Show("Brokerage Type cannot be blank", "Validation Error", cboSpecialbrok); return;
                    }
                }
                else
                {
                    if (chkBrokSlab.IsChecked == true && string.IsNullOrWhiteSpace(leBrok.Text))
                    {
                        MessageHelper.Show("Brokerage Slab cannot be blank", "Validation Error", leBrok); return;
                    }
                    if (chkProduct.IsChecked == true && string.IsNullOrWhiteSpace(leProduct.Text))
                    {
                        MessageHelper.Show("Product cannot be blank", "Validation Error", leProduct); return;
                    }
                }
            }
            else
            #endregion
            {
                if (string.IsNullOrEmpty(ntxtAmount.Text))
                {
                    MessageHelper.Show("Enter Brokerage amount", "Validation Error", ntxtAmount); return;
                }
                // The lot-wise amount must be above 0 and at most 1000. For example 1000 passes
                // and 1000.5 is rejected.
                if (Convert.ToDouble(ntxtAmount.Text) <= 0 || Convert.ToDouble(ntxtAmount.Text) > 1000)
                {
                    MessageHelper.Show("Brokerage amount cannot be Zero or greater than 1000", "Validation Error", ntxtAmount); return;
                }
            }

            // Both buttons stay off during the upload and the service round trip. The completion
            // or error handlers turn them back on.
            base.IsLoading = true;

            btnBasic.EnableButton(ButtonType.Basic, false);
            btnBasic.EnableButton(ButtonType.Final, false);

            lcXmlFileName = "LotBrok.zip";

            if (_listClient.Count > 0)
            {
                // The list is serialized, compressed and uploaded under lcXmlFileName. The
                // completion handler then makes the service call that reads that file.
                Byte[] loCompressArray = ServerSerialization.Client.Serialize(_listClient);
                Byte[] loArrFileBytes = DeCompressor.GetCompressedByteArray(loCompressArray);
                objUploader = new Uploader(lcXmlFileName, loArrFileBytes);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
        }

        /// <summary>
        /// Uploads the revised rows for saving. lbOkclick is set first, so the upload callbacks
        /// choose the save methods and, on failure, re-enable Final for a retry.
        /// </summary>
        private void btnOk_Click(object sender, BasicButtonArgs e)
        {
            try
            {
                lbOkclick = true;
                if (_listRevClient.Count > 0)
                {
                    base.IsLoading = true;
                    btnBasic.EnableButton(ButtonType.Basic, false);
                    btnBasic.EnableButton(ButtonType.Final, false);


                    lcXmlFileName = "LotBrok.zip";
                    if (_listClient.Count > 0)
                    {
                        Byte[] loCompressArray = ServerSerialization.Client.Serialize(_listRevClient);
                        Byte[] loArrFileBytes = DeCompressor.GetCompressedByteArray(loCompressArray);
                        objUploader = new Uploader(lcXmlFileName, loArrFileBytes);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Basic, false);
                btnBasic.EnableButton(ButtonType.Final, true);
            }
        }

        private void Form_unload(object sender, RoutedEventArgs e)
        {
            isClosing = true;
        }

        /// <summary>
        /// Clears the amount and the grid and resets the buttons to their starting state.
        /// _listClient itself is kept, so a later Refresh uploads the same trades.
        /// </summary>
        private void Cleardata(object sender, BasicButtonArgs e)
        {
            ntxtAmount.Text = "";
            grConBrok.ItemsSource = null;
            btnBasic.EnableButton(ButtonType.Basic, true);
            btnBasic.EnableButton(ButtonType.Final, false);
            // Focus is queued on the dispatcher so that it runs after the current input handling
            // ends.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                ntxtAmount.Focus();
            }));
        }
        #endregion

        #region Data members validation
        /// <summary>
        /// Looks up a typed client code. The flag is cleared so the callback writes the match back
        /// into the field. The exchange code is taken from the first trade row, so the list must
        /// hold at least one row.
        /// </summary>
        private void Validateclient(string lcClient)
        {
            lbcalledfromsearch = false;
            loInstsumm = ServiceFactory.CreateDayToDayClient();
            loInstsumm.getcheckedclientCompleted += new EventHandler<getcheckedclientCompletedEventArgs>(loInstsumm_getcheckedclientCompleted);
            loInstsumm.getcheckedclientAsync(lcClient, _listClient[0].icExchCode, "");
        }
        #endregion

        #region Service completed events
        /// <summary>
        /// Shared callback for popup lookups and typed-code validation. It unsubscribes from the
        /// current client and hides the loading indicators before checking the result.
        /// </summary>
        void loInstsumm_getcheckedclientCompleted(object sender, getcheckedclientCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                loInstsumm.getcheckedclientCompleted -= new EventHandler<getcheckedclientCompletedEventArgs>(loInstsumm_getcheckedclientCompleted);
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getClientlisttable> _listclient = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out _listclient, true))
                {
                    if (lbcalledfromsearch == true)
                    {
                        gcSearch.ItemsSource = "";
                        gcSearch.ItemsSource = _listclient;
                        lbcalledfromsearch = false;
                    }
                    else
                    {
                        // Only the first match is used. An empty result makes this index throw,
                        // and the exception is caught and logged.
                        ctxtClientcode.Text = _listclient[0].CODE;
                        tcBranchcode = _listclient[0].BRCODE;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                gcSearch.GridControl.ShowLoadingPanel = false;
            }
        }

        /// <summary>
        /// Binds the loaded products and selects the first one. An empty or failed result leaves
        /// the list as it was.
        /// </summary>
        void loInstsumm_getProductCompleted(object sender, getProductCompletedEventArgs e)
        {
            loInstsumm.getProductCompleted -= new EventHandler<getProductCompletedEventArgs>(loInstsumm_getProductCompleted);
            try
            {
                _getProductDetails = new List<ProductMasterDetailSC>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ProductMasterDetailSC>>(e.Result, out _getProductDetails,false))
                {
                    if (_getProductDetails.Count > 0)
                    {
                        leProduct.ItemsSource = _getProductDetails;
                        leProduct.SelectedIndex = 0;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The result is a list of containers, and the first container's ListItem holds the slab
        /// codes. They are bound by BrokCode with text editing off, so only listed codes can be
        /// picked.
        /// </summary>
        void _MasterProxy_getBrokCodeMasterCompleted(object sender, getBrokCodeMasterCompletedEventArgs e)
        {
            List<ListContainer> loContainer = null;
            _MasterProxy.getBrokCodeMasterCompleted -= new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
            List<BrokCodeMasterSC> _temp2 = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loContainer))
            {
                _temp2 = DeCompressor.Execute<List<BrokCodeMasterSC>>(loContainer[0].ListItem);
                leBrok.ItemsSource = _temp2;
                leBrok.DisplayMember = "BrokCode";
                leBrok.ValueMember = "BrokCode";
                leBrok.AutoComplete = true;
                leBrok.ImmediatePopup = true;
                leBrok.IsTextEditable = false;
            }
        }

        #endregion

        #region Upload events
        /// <summary>
        /// Shows the upload error and re-enables the button for the step that failed: Basic before
        /// OK, Final after OK.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            base.IsLoading = false;
            MessageHelper.Show(e.Message);
            btnBasic.EnableButton(ButtonType.Basic, lbOkclick != true);
            btnBasic.EnableButton(ButtonType.Final, lbOkclick == true);
        }

        /// <summary>
        /// Acts only when the upload state reads "Uploaded" and ignores other states. It then makes
        /// one of four service calls, chosen by layout and by lbOkclick, and each call passes the
        /// uploaded file name.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                if (e.ItemInfo.State.ToString().Equals("Uploaded"))
                {
                    loInstsumm = ServiceFactory.CreateDayToDayClient();
                    if (tcOptionname.Equals("britsmbreak1435_BulkBrok") || tcOptionname == "britsmbreak1437_BulkBrok")
                    {
                        DateTime ldDate = DateTime.ParseExact(lcTrandate, "dd/MM/yyyy", new CultureInfo("en-GB")).Date;
                        if (lbOkclick == true)
                        {
                            loInstsumm.UpdateBulkbrokerageCompleted += new EventHandler<UpdateBulkbrokerageCompletedEventArgs>(loInstsumm_UpdateBulkbrokerageCompleted);
                            loInstsumm.UpdateBulkbrokerageAsync(lcXmlFileName, ldDate, chkProduct.IsChecked == true,
                                                                Convert.ToInt32(leProduct.EditValue),
                                                                tcOptionname.Equals("britsmbreak1435_BulkBrok"),
                                                                chkClient.IsChecked == true,
                                                                chkClient.IsChecked == true ? ctxtClientcode.Text : " ");
                        }
                        else
                        {
                            loInstsumm.getBulkbrokeragedetCompleted += new EventHandler<getBulkbrokeragedetCompletedEventArgs>(loInstsumm_getBulkbrokeragedetCompleted);
                            // The amount is sent only when no box is ticked and is 0 otherwise.
                            // For example, an amount of 2.5 with no box ticked sends 2.5, and the
                            // same amount with the product box ticked sends 0. The client code is
                            // sent only when the client box is ticked and is a single space
                            // otherwise.
                            loInstsumm.getBulkbrokeragedetAsync(lcXmlFileName,
                                                                chkBrokSlab.IsChecked == false && chkProduct.IsChecked == false && chkClient.IsChecked == false ?
                                                                Convert.ToDouble(ntxtAmount.Text) : 0,
                                                                Convert.ToString(cboSpecialbrok.Text),
                                                                tcOptionname, Convert.ToString(leBrok.Text), ldDate, chkProduct.IsChecked == true,
                                                                Convert.ToInt32(leProduct.EditValue), tcOptionname.Equals("britsmbreak1435_BulkBrok"),
                                                                chkClient.IsChecked == true, chkClient.IsChecked == true ? ctxtClientcode.Text : " ");
                        }
                    }
                    else
                    {
                        if (lbOkclick == true)
                        {
                            loInstsumm.setLotbrokCompleted += new EventHandler<setLotbrokCompletedEventArgs>(loInstsumm_setLotbrokCompleted);
                            loInstsumm.setLotbrokAsync(lcXmlFileName);
                        }
                        else
                        {
                            loInstsumm.getLotbrokCompleted += new EventHandler<getLotbrokCompletedEventArgs>(loInstsumm_getLotbrokCompleted);
                            // Lot-wise compute sends only the file name and the amount.
                            loInstsumm.getLotbrokAsync(lcXmlFileName, Convert.ToDouble(ntxtAmount.Text));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
                // After a failure the buttons return to match the step that failed, so that step
                // can be run again.
                if (lbOkclick == true)
                {
                    btnBasic.EnableButton(ButtonType.Basic, false);
                    btnBasic.EnableButton(ButtonType.Final, true);
                }
                else
                {
                    btnBasic.EnableButton(ButtonType.Basic, true);
                    btnBasic.EnableButton(ButtonType.Final, false);
                }
            }
        }
        #endregion

        #region Service complted events
        /// <summary>
        /// On success, the host window closes once the message is confirmed with OK. On error,
        /// Final is re-enabled so the save can be retried.
        /// </summary>
        void loInstsumm_UpdateBulkbrokerageCompleted(object sender, UpdateBulkbrokerageCompletedEventArgs e)
        {
            base.IsLoading = false;
            loInstsumm.UpdateBulkbrokerageCompleted -= new EventHandler<UpdateBulkbrokerageCompletedEventArgs>(loInstsumm_UpdateBulkbrokerageCompleted);
            try
            {
                if (e.Error == null)
                {
                    var loTemp = MessageHelper.Show("Bulk Brokerage updated Successfully");
                    if (loTemp == ErrorWindow.Result.OK)
                    {
                        dxZoom.Close();
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                    btnBasic.EnableButton(ButtonType.Basic, false);
                    btnBasic.EnableButton(ButtonType.Final, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A successful result replaces the grid with the revised rows. Final is turned on only
        /// when there is at least one row; with none, both buttons stay as Refresh left them.
        /// </summary>
        void loInstsumm_getBulkbrokeragedetCompleted(object sender, getBulkbrokeragedetCompletedEventArgs e)
        {
            base.IsLoading = false;
            loInstsumm.getBulkbrokeragedetCompleted -= new EventHandler<getBulkbrokeragedetCompletedEventArgs>(loInstsumm_getBulkbrokeragedetCompleted);
            try
            {
                _listRevClient = new List<Institutionalsumm>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _listRevClient))
                {
                    grConBrok.ItemsSource = _listRevClient;
                    if (_listRevClient.Count > 0)
                    {
                        btnBasic.EnableButton(ButtonType.Basic, false);
                        btnBasic.EnableButton(ButtonType.Final, true);
                    }
                }
                else
                {
                    btnBasic.EnableButton(ButtonType.Basic, true);
                    btnBasic.EnableButton(ButtonType.Final, false);
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Basic, true);
                btnBasic.EnableButton(ButtonType.Final, false);
            }
        }
        /// <summary>
        /// Ends the lot-wise save. After the success message is confirmed with OK, the host window
        /// closes.
        /// </summary>
        void loInstsumm_setLotbrokCompleted(object sender, setLotbrokCompletedEventArgs e)
        {
            base.IsLoading = false;

            loInstsumm.setLotbrokCompleted -= new EventHandler<setLotbrokCompletedEventArgs>(loInstsumm_setLotbrokCompleted);
            try
            {
                // When the call returns an error, the message is shown and Final is turned back on
                // so the save can be retried.
                if (e.Error == null)
                {
                    var loTemp = MessageHelper.Show("Lot-wise Brokerage updated Successfully");
                    if (loTemp == ErrorWindow.Result.OK)
                    {
                        dxZoom.Close();
                    }
                }
                else
                {
                    MessageHelper.Show(e.Error.Message);
                    btnBasic.EnableButton(ButtonType.Basic, false);
                    btnBasic.EnableButton(ButtonType.Final, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ends the lot-wise compute. Unlike the bulk callback, a successful result turns Final on
        /// even when the revised list is empty.
        /// </summary>
        void loInstsumm_getLotbrokCompleted(object sender, getLotbrokCompletedEventArgs e)
        {
            base.IsLoading = false;
            loInstsumm.getLotbrokCompleted -= new EventHandler<getLotbrokCompletedEventArgs>(loInstsumm_getLotbrokCompleted);
            try
            {
                _listRevClient = new List<Institutionalsumm>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Institutionalsumm>>(e.Result, e.Error, out _listRevClient))
                {
                    grConBrok.ItemsSource = _listRevClient;
                    btnBasic.EnableButton(ButtonType.Basic, false);
                    btnBasic.EnableButton(ButtonType.Final, true);
                }
                else
                {
                    btnBasic.EnableButton(ButtonType.Basic, true);
                    btnBasic.EnableButton(ButtonType.Final, false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(ButtonType.Basic, true);
                btnBasic.EnableButton(ButtonType.Final, false);
            }
        }
        #endregion
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Institutional Lot-wise Brokerage";
        }

        /// <summary>
        /// The amount box is the control that receives focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return ntxtAmount;
            }
        }

        /// <summary>
        /// Detaches the client, slab and product handlers, aborts both service clients, and
        /// unsubscribes and disposes the uploader. It then sets the control and list fields to
        /// null, so the form cannot be used after this call.
        /// </summary>
        public void Dispose()
        {
            ctxtClientcode.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(seClientBOID_SearchClicked);
            ctxtClientcode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(seClientBOID_LostFocus);
            leBrok.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(leBrok_EditValueChanged);
            chkProduct.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkProduct_EditValueChanged);
            cboSpecialbrok.ItemsSource = null;
            cboSpecialbrok = null;

            leBrok.ItemsSource = null;
            leBrok = null;
            leProduct.ItemsSource = null;
            leProduct = null;
            if (loInstsumm != null)
            {
                loInstsumm.Abort();
                loInstsumm = null;
            }
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy = null;
            }
            if (_listspecbrok != null)
            {
                _listspecbrok.Clear();
                _listspecbrok = null;
            }
            this.Unloaded -= new RoutedEventHandler(Form_unload);
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }
            ntxtAmount.Mask = null;
            ntxtAmount.Text = null;
            ntxtAmount = null;
            _BrokJobbingMasterSC = null;
            _getProductDetails = null;
            _listspecbrok = null;
            lblBrokslab = null;

            lblAmount = null;
            lblBrok = null;
            Brokgrp = null;
            lblProduct = null;
            grpProduct = null;
        }
        #endregion

    }
}
