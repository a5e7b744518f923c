/*
 * Handles the asynchronous replies of several report web services for the transaction book screen,
 * plus the saving and loading of its stored screen settings. Each reply handler clears the loading
 * flag and detaches itself from its client. It then runs the reply through DeCompressor, which
 * reports any error and unpacks a list of containers. The handler deserializes the first container
 * (or the fifth, for settings) into a model list, binds it to a grid or combo and turns the
 * toolbar buttons on or off. Saving settings is a chain: CommandSaveSetting serializes and
 * compresses a layout object and uploads it as a file, objUploader_FileUploadCompleted_1 asks the
 * MIS service to save that file, and mMISReport_SaveLayoutGridCompleted shows the service's reply.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using AppControls;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        /// <summary>
        /// mClient_AutoholdsettlementinstructionCompleted
        /// </summary>
        void mClient_AutoholdsettlementinstructionCompleted(object sender, FenraTo.MainReportProxy.AutoholdsettlementinstructionCompletedEventArgs e)
        {
            // The loading flag is cleared first, so it is reset even when the reply carries an
            // error or no rows.
            IsLoading = false;
            // A fresh editor-settings object is created for each reply, so each bound result gets
            // its own settings instance.
            txtSale1 = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
            // The handler detaches itself, so a later request that attaches it again gets one
            // callback rather than one per earlier request.
            mClient.AutoholdsettlementinstructionCompleted -= new EventHandler<FenraTo.MainReportProxy.AutoholdsettlementinstructionCompletedEventArgs>(mClient_AutoholdsettlementinstructionCompleted);
            // ErrorHandle must succeed before the result is unpacked. Execute fills the _AutoHold
            // field directly through its out parameter, so on success the field holds the new
            // rows.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out _AutoHold))
            {
                if (_AutoHold != null && _AutoHold.Count > 0)
                {
                    // Save and Cancel are offered only when there are rows to edit; the else
                    // branch disables both.
                    BtnBasic.EnableButton(AppControls.ButtonType.Save, true);
                    BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                    grdTrnBook.ItemsSource = _AutoHold;
                    txtSale1.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                    // A numeric mask with eight digit positions, together with MaxLength 8, limits
                    // each sale-quantity cell to at most eight digits.
                    txtSale1.Mask = "########;";
                    txtSale1.MaxLength = 8;
                    grdTrnBook.Columns["NSALEQTY1"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // The same settings object is given to all three sale-quantity columns, so a
                    // change to it affects all three at once.
                    grdTrnBook.Columns["NSALEQTY1"].EditSettings = txtSale1;
                    grdTrnBook.Columns["NSALEQTY2"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTrnBook.Columns["NSALEQTY2"].EditSettings = txtSale1;
                    grdTrnBook.Columns["NSALEQTY3"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTrnBook.Columns["NSALEQTY3"].EditSettings = txtSale1;
                    // The grid gets focus, moves to the first sale-quantity column and opens its
                    // editor, so the user can type a quantity without clicking first.
                    grdTrnBook.Focus();
                    grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY1"];
                    grdTrnBook.View.ShowEditor();
                }
                else
                {
                    BtnBasic.EnableButton(AppControls.ButtonType.Save, false);
                    BtnBasic.EnableButton(AppControls.ButtonType.Cancel, false);
                    AppControls.MessageHelper.Show("No data found", "Message", dtTransaction);
                }
            }
        }

        /// <summary>
        /// mClient_getMargindetailsCompleted
        /// </summary>
        void mClient_getMargindetailsCompleted(object sender, FenraTo.MainReportProxy.getMargindetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getMargindetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.getMargindetailsCompletedEventArgs>(mClient_getMargindetailsCompleted);
            // Both container fields are reset before unpacking, so stale data from an earlier
            // reply cannot be read if this one fails.
            mContainer = null;
            mClsZip = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer))
            {
                // ZoomFlag is set for every successful reply, whichever option branch follows.
                ZoomFlag = true;
                // OptionType decides which model the first container holds and which grid shows
                // it: circular details go to grdCircular, research options to grdResearch, SEBI
                // flush-out (option 2317) to its own list, and every other option to margin money.
                if (OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2922))
                {
                    _CircularDtls = DeCompressor.Execute<List<Model.modCMSBank>>(mContainer[0].ListItem);
                    grdCircular.ItemsSource = _CircularDtls;
                }
                else if (OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2933) || OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2934))
                {
                    _CircularDtls = DeCompressor.Execute<List<Model.modCMSBank>>(mContainer[0].ListItem);
                    grdResearch.ItemsSource = _CircularDtls;
                }
                else if (OptionType != EnumObj.EnumToString(Enums.Option.brMainReport2317))
                {
                    if (OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2402) || OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2403) || OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2427) || OptionType == EnumObj.EnumToString(Enums.Option.brSystemSupp2859))
                    {
                        // For these four options the first container holds a list of zip chunks
                        // rather than the rows themselves. DeSerializeLarge rebuilds the
                        // margin-money list from those chunks.
                        mClsZip = DeCompressor.Execute<List<Model.clsZipFile>>(mContainer[0].ListItem);
                        _MarginMoney = DeCompressor.DeSerializeLarge<Model.ModMarginMoneySC>(mClsZip, true);
                    }
                    else
                        _MarginMoney = DeCompressor.Execute<List<Model.ModMarginMoneySC>>(mContainer[0].ListItem);
                }
                else
                    _SebiFlushOut = DeCompressor.Execute<List<Model.ModSebiFlushOut>>(mContainer[0].ListItem);

                // The lists are checked in a fixed order: circular, then margin money, then
                // flush-out. The first non-empty one decides which buttons are enabled and what is
                // bound.
                if (_CircularDtls != null && _CircularDtls.Count > 0)
                {
                    BtnBasic.EnableButton(AppControls.ButtonType.Print, true);
                    BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                    grdCircular.ItemsSource = _CircularDtls;
                }
                else if (_MarginMoney != null && _MarginMoney.Count > 0)
                {
                    BtnBasic.EnableButton(AppControls.ButtonType.Print, true);
                    BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                    grdTrnBook.ItemsSource = _MarginMoney;
                }
                else if (_SebiFlushOut != null && _SebiFlushOut.Count > 0)
                {
                    BtnBasic.EnableButton(AppControls.ButtonType.Print, true);
                    BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                    BtnBasic.EnableButton(AppControls.ButtonType.Zoom, true);
                    // For flush-out data the grid is shortened to 200 and layoutGroup1 is
                    // collapsed, which gives the grid room. The first row is made current, and
                    // Zoom is enabled only in this branch.
                    grdTrnBook.Height = 200;
                    layoutGroup1.IsCollapsed = true;
                    grdTrnBook.ItemsSource = _SebiFlushOut;
                    grdTrnBook.CurrentItem = _SebiFlushOut[0];
                }
                else
                {
                    // When none of the lists has rows, Print and Cancel are disabled and the grid
                    // is cleared before the message is shown.
                    BtnBasic.EnableButton(AppControls.ButtonType.Print, false);
                    BtnBasic.EnableButton(AppControls.ButtonType.Cancel, false);
                    grdTrnBook.ItemsSource = null;
                    AppControls.MessageHelper.Show("No data found", "Message", dtTransaction);
                }
            }
        }

        /// <summary>
        /// mClient_BasketCompleted
        /// </summary>
        void mClient_BasketCompleted(object sender, FenraTo.MainReportProxy.BasketCompletedEventArgs e)
        {
            // Any exception while unpacking or binding is written to the error log under this
            // method's name instead of reaching the caller.
            try
            {
                IsLoading = false;
                mClient.BasketCompleted -= new EventHandler<FenraTo.MainReportProxy.BasketCompletedEventArgs>(mClient_BasketCompleted);
                mContainer = null;
                // The basket rows are read from the first container only.
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer))
                {
                    _Basket = DeCompressor.Execute<List<Model.ModBasketSC>>(mContainer[0].ListItem);
                    if (_Basket != null && _Basket.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Print, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                        grdTrnBook.ItemsSource = _Basket;
                    }
                    else
                    {
                        // An empty basket disables Print and Cancel and clears the grid, so rows
                        // from an earlier query are not left on screen.
                        BtnBasic.EnableButton(AppControls.ButtonType.Print, false);
                        BtnBasic.EnableButton(AppControls.ButtonType.Cancel, false);
                        grdTrnBook.ItemsSource = null;
                        AppControls.MessageHelper.Show("No data found", "Message", dtTransaction);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                // The loading flag is cleared again here because the exception may be thrown
                // before the assignment at the top of the try block takes effect.
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region MISReports WebService
        /// <summary>
        /// mMISReport_getAntiMoneyLaunderingCompleted
        /// </summary>
        private void mMISReport_getAntiMoneyLaunderingCompleted(object sender, FenraTo.MISReportProxy.getAntiMoneyLaunderingCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mMISReport.getAntiMoneyLaunderingCompleted -= new EventHandler<FenraTo.MISReportProxy.getAntiMoneyLaunderingCompletedEventArgs>(mMISReport_getAntiMoneyLaunderingCompleted);
                mContainer = null;
                // This follows the same pattern as the basket handler, but on the MIS report
                // client and with anti-money-laundering rows. Only Cancel is toggled; Print is
                // left as it was.
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer))
                {
                    _AntiMoney = DeCompressor.Execute<List<Model.SCAntiMoneyLaundering>>(mContainer[0].ListItem);
                    if (_AntiMoney != null && _AntiMoney.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                        grdTrnBook.ItemsSource = _AntiMoney;
                    }
                    else
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Cancel, false);
                        grdTrnBook.ItemsSource = null;
                        AppControls.MessageHelper.Show("No data found", "Message", dtTransaction);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region LifeCycle WebService

        /// <summary>
        /// Loads the stored screen settings for this user and applies them to the filter controls.
        /// </summary>
        private void _DayToDay_bentoclientDetailsCompleted(object sender, FenraTo.DayToDayProxy.bentoclientDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _DayToDay.bentoclientDetailsCompleted -= _DayToDay_bentoclientDetailsCompleted;
            List<Model.ListContainer> objContainer = null;
            // The settings object comes from the fifth container (index 4). It is read only when
            // that item has bytes, so the method requires at least five containers in the reply.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out objContainer))
                if (objContainer[4].ListItem != null && objContainer[4].ListItem.Length > 0)
                {
                    // The as cast yields null if the bytes hold another type, and AssignSetting
                    // then leaves the controls unchanged.
                    _benoperation = ServerSerialization.Client.Deserialize(objContainer[4].ListItem) as Model.benoperation;
                    AssignSetting();
                }
        }

        /// <summary>
        /// Applies the deserialized settings to the combos and date pickers. It does nothing when
        /// no settings object has been loaded.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                if (_benoperation.tcselection != null) foreach (char lEle in _benoperation.tcselection) cboMark.Text = _benoperation.tcselection;
                if (_benoperation.tcDeliveryOrderAllow != null) cboTransType.Text = _benoperation.tcDeliveryOrderAllow;
                // DateSetting is stored by CommandSaveSetting as "transaction|start|end", so index
                // 1 is the start date and index 2 the end date. For example,
                // "01/04/2023|05/04/2023|30/04/2023" sets dtStart to 05/04/2023 and dtEndDate to
                // 30/04/2023.
                string[] dt = _benoperation.DateSetting.Split('|');
                if (dt.Count() >= 2)
                {
                    Helper.DateAssign(dtStart, dt[1]);
                    Helper.DateAssign(dtEndDate, dt[2]);
                }
                // DisableCtrl receives the stored flag, the option for this screen and a
                // comma-separated list of control names: dtStart, dtTransaction and cboMark.
                DisableCtrl(this, _benoperation.DisableCtrl, EnumObj.EnumToString(Enums.Option.brDematStock829), "dtStart,dtTransaction,cboMark");
                // The transaction-type combo and end date stay editable only when the stored
                // DisableCtrl flag is false.
                cboTransType.IsEnabled = dtEndDate.IsEnabled = !_benoperation.DisableCtrl;

            }
        }
        /// <summary>
        /// Asks the user to confirm, then saves the current filter values as this user's layout for
        /// option DematStock829. It returns true when an upload was started and false otherwise.
        /// </summary>
        private bool CommandSaveSetting()
        {
            // The loading flag is raised before the prompt. It is cleared on the No path or once
            // the upload completes.
            IsLoading = true;
            AppControls.ErrorWindow.Result result = AppControls.MessageHelper.Show("Do you want to Save ?", "", AppControls.MsgBoxBtnType.QNO);
            if (result == AppControls.ErrorWindow.Result.Yes)
            {
                // The selection string is rebuilt only when items are selected. With no selection,
                // the previously stored tcselection is kept.
                if (cboMark.SelectedItems != null && cboMark.SelectedItems.Count > 0)
                {
                    _benoperation.tcselection = string.Empty;
                    // Each selected item's Criteria is appended with a trailing semicolon, so
                    // criteria A and B give "A;B;".
                    for (int i = 0; i <= cboMark.SelectedItems.Count - 1; i++)
                        _benoperation.tcselection += (cboMark.SelectedItems[i] as Model.GetBeneficiaryToPool).Criteria.ToString() + ";";
                }
                // A blank or whitespace transaction type is stored as a single space instead of an
                // empty string.
                _benoperation.tcDeliveryOrderAllow = (!string.IsNullOrWhiteSpace(cboTransType.Text)) ? cboTransType.Text : " ";
                // The three dates are joined with "|" in the order transaction, start, end.
                // AssignSetting reads them back by position, so that order must not change.
                _benoperation.DateSetting = string.Format("{0}|{1}|{2}", Helper.DateFormat(dtTransaction), Helper.DateFormat(dtStart), Helper.DateFormat(dtEndDate));

                Model.LayoutSC lObj = new Model.LayoutSC();
                lObj.cSoftwaretype = "AS";
                lObj.gcUserName = (Application.Current as App).gcUserid;
                lObj.NReportCode = 1;
                lObj.LayoutName = "DematStock829";
                lObj.Status = Enums.Selection.S.ToString();
                // The settings object is serialized into LayoutStream, and then the whole layout
                // object is serialized and gzip-compressed for upload.
                lObj.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);

                byte[] lstByte = ServerSerialization.Client.Serialize(lObj);
                byte[] gzBuffer = DeCompressor.GetCompressedByteArray(lstByte);
                Random lRan = new Random();
                // The file name is a random number from 1 to 999999 followed by the UTC time of
                // day with ':' and '.' removed. For example, 4821 at 13:05:09.1234567 gives
                // "48211305091234567.txt".
                string fileName = string.Format("{0}{1}", lRan.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                // The uploader is kept in a field so the completion handler can detach from it
                // later.
                objUploader = new Uploader(fileName, gzBuffer);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader.StartUpload();
                return true;
            }
            else
            {
                // A No answer deletes the stored default setting for DematStock829. Any other
                // answer leaves the stored setting as it is and only clears the loading flag.
                if (result == AppControls.ErrorWindow.Result.No)
                    new CommonAsyncMethods().DeleteeDefSetting("DematStock829");
                IsLoading = false;
                return false;
            }
        }

        void objUploader_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            // The save request is sent only when the item's state reads "Uploaded"; for any other
            // state nothing further happens.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                IsLoading = false;
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // A new MIS client is created for each save, and the uploaded file's name is
                // passed so the service can read the saved layout from it.
                mMISReport = ServiceFactory.CreateMISReportsClient();
                mMISReport.SaveLayoutGridCompleted += new EventHandler<FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs>(mMISReport_SaveLayoutGridCompleted);
                mMISReport.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }
        void mMISReport_SaveLayoutGridCompleted(object sender, FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            // The handler detaches itself, then shows the service's result text only when
            // ErrorHandle reports no error.
            mMISReport.SaveLayoutGridCompleted -= new EventHandler<FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs>(mMISReport_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
                AppControls.MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        #endregion

        #region LostFocus WebService
        private void dtxtTransactionDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                // The settlement lookup runs only when validation was triggered by the editor
                // losing focus, not on other validation sources.
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorLostFocus)
                {
                    objService = ServiceFactory.CreateQuanevoDataClient();
                    objService.getSettlementDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                    // Only the transaction date varies between calls; the other arguments,
                    // including "Exch1", are fixed. The reply goes to
                    // objQuanevo_getSettlementDetailsCompleted.
                    objService.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtxtTransactionDate.DateTime, "", "Exch1");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// To Bind the Value for SettlementNo & GroupNo
        /// </summary>
        void mClient_getTransactionDetailsCompleted(object sender, FenraTo.MainReportProxy.getTransactionDetailsCompletedEventArgs e)
        {
            mClient.getTransactionDetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.getTransactionDetailsCompletedEventArgs>(mClient_getTransactionDetailsCompleted);
            IsLoading = false;
            mContainer = null;
            // When the request was made with user state 1, the error is tested directly instead of
            // through ErrorHandle. A failed call of that kind falls to the else branch, which
            // clears the combo.
            if ((e.UserState.Equals(1) ? e.Error == null : DeCompressor.ErrorHandle(e.Error, "", null)) && DeCompressor.Execute(e.Result, out mContainer))
            {
                _listSettlementEntity = DeCompressor.Execute<List<Model.getSettlementMaster>>(mContainer[0].ListItem);
                // The branches below run only for a non-empty list, which also keeps the Min and
                // Max calls from facing an empty sequence.
                if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                {
                    // Option 1746 shows only rows whose SEGMENTPERMITTED is "D" and selects the
                    // first one. Option 2937 shows only "C" rows. All other options show every
                    // row.
                    if (!(OptionType.Equals(EnumObj.EnumToString(Enums.Option.brGeneralDed1746))))
                    {
                        if (OptionType.Equals(EnumObj.EnumToString(Enums.Option.brMarginPled2937)))
                        {
                            cboExchangeBooktype.ItemsSource = _listSettlementEntity.Where(x => x.SEGMENTPERMITTED == "C").ToList();
                        }
                        else
                            cboExchangeBooktype.ItemsSource = _listSettlementEntity;

                        if (OptionType.Equals(EnumObj.EnumToString(Enums.Option.brShareRegis1441)) || OptionType.Equals(EnumObj.EnumToString(Enums.Option.brShareRegis1443)) || OptionType.Equals(EnumObj.EnumToString(Enums.Option.brShareRegis1488)))
                        {
                            // For the three share-registration options, the dates span all rows:
                            // OP_DATE values 02/01 and 05/01 with SELECTCLDATE values 10/01 and
                            // 20/01 set start to 02/01 and end to 20/01.
                            DateTime lClientDate = _listSettlementEntity.Select(d => d.OP_DATE).Min();
                            DateTime lSelectcl = _listSettlementEntity.Select(d => d.SELECTCLDATE).Max();
                            dtStart.DateTime = lClientDate;
                            dtEnd.DateTime = lSelectcl;
                        }
                        else if (OptionType == EnumObj.EnumToString(Enums.Option.brCorporateB2678))
                        {
                            // For option 2678 only rows whose GROUPCODE equals OK are kept. Those
                            // rows replace the field list, bind by EXCHGRPVal and select the first
                            // row.
                            List<Model.getSettlementMaster> objExcgroup = _listSettlementEntity.Where(p => p.GROUPCODE.Equals(Enums.GroupCode.OK.ToString())).ToList();
                            if (objExcgroup.Count > 0)
                            {
                                _listSettlementEntity = new List<Model.getSettlementMaster>();
                                _listSettlementEntity = objExcgroup;
                                cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                                cboExchangeBooktype.ValueMember = "EXCHGRPVal";
                                cboExchangeBooktype.DisplayMember = "EXCHGRPVal";
                                cboExchangeBooktype.SelectedItem = _listSettlementEntity.FirstOrDefault();
                            }
                            else
                            {
                                // When neither lSampleFileClk nor refcall is set, the list is
                                // emptied, the combo is cleared and the user is told there is no
                                // OK book type. The method then returns before FormatComboString
                                // runs.
                                if (!lSampleFileClk)
                                {
                                    lSampleFileClk = false;
                                    if (!refcall)
                                    {
                                        refcall = false;
                                        _listSettlementEntity = new List<Model.getSettlementMaster>();
                                        cboExchangeBooktype.ItemsSource = null;
                                        AppControls.MessageHelper.Show("There is no OK BookType");
                                        return;
                                    }
                                }

                            }
                        }
                        // Every row is pre-selected for all options except 2678. In the option
                        // 1746 branch the rows are not touched.
                        if (OptionType != EnumObj.EnumToString(Enums.Option.brCorporateB2678))
                        {
                            foreach (var obj in _listSettlementEntity)
                            {
                                obj.NSelect = true;
                            }
                        }
                    }
                    else
                    {
                        List<Model.getSettlementMaster> objDeliveryGroup = _listSettlementEntity.Where(x => x.SEGMENTPERMITTED == "D").ToList();
                        cboExchangeBooktype.ItemsSource = objDeliveryGroup;
                        cboExchangeBooktype.SelectedIndex = 0;
                    }

                    // Formats the combo text from the rows just bound. Print is then enabled for
                    // option 583.
                    FormatComboString();
                    if (OptionType.Equals(Enums.Option.brMISReports583.ToString()))
                        BtnBasic.EnableButton(AppControls.ButtonType.Print, true);
                }
            }
            else
            {
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.Text = string.Empty;
                // Focus is moved through BeginInvoke, so it runs after the current callback has
                // finished instead of during it.
                Dispatcher.BeginInvoke(() => { dtTransaction.Focus(); });
            }
        }
        /// <summary>
        /// Fills one of four brokerage grids on MultiGridBrokForm, chosen by the request's user
        /// state: Settlement, Terminal, Scrip or Client.
        /// </summary>
        private void mClient_getBrokerageCompleted(object sender, FenraTo.MainReportProxy.getBrokerageCompletedEventArgs e)
        {
            try
            {
                mContainer = null;
                // Any failure, empty result or exception hides the loading panel on all four
                // grids, since the failed request's grid cannot be told apart there.
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out mContainer))
                {
                    _BrokerageDetails = DeCompressor.Execute<List<Model.getClientBrokerage>>(mContainer[0].ListItem);
                    if (_BrokerageDetails != null && _BrokerageDetails.Count > 0)
                    {
                        BtnBasic.EnableButton(AppControls.ButtonType.Cancel, true);
                        BtnBasic.EnableButton(AppControls.ButtonType.Print, true);
                        if (Convert.ToString(e.UserState) == Enums.BrokerForm.Settlement.ToString())
                        {
                            MultiGridBrokForm.grdTrnBokerage.ItemsSource = _BrokerageDetails.ToList();
                            MultiGridBrokForm.grdTrnBokerage.ShowLoadingPanel = false;
                        }
                        if (Convert.ToString(e.UserState) == Enums.BrokerForm.Terminal.ToString())
                        {
                            // The terminal grid is sorted by exchange code, then book type, then
                            // NVallan, then terminal.
                            MultiGridBrokForm.grdTrnBokMultiTerminal.ItemsSource = _BrokerageDetails.OrderBy(x => x.ExchCode).ThenBy(x => x.BookType).ThenBy(x => x.NVallan).ThenBy(x => x.STerminal).ToList();
                            MultiGridBrokForm.grdTrnBokMultiTerminal.ShowLoadingPanel = false;
                        }
                        if (Convert.ToString(e.UserState) == Enums.BrokerForm.Scrip.ToString())
                        {
                            MultiGridBrokForm.grdTrnBokMultiSecurity.ItemsSource = _BrokerageDetails.ToList();
                            MultiGridBrokForm.grdTrnBokMultiSecurity.ShowLoadingPanel = false;
                        }
                        // Only the Client result clears the loading flag and moves focus to the
                        // first column of grdTrnBook. The other three results leave IsLoading as
                        // it was.
                        if (Convert.ToString(e.UserState) == Enums.BrokerForm.Client.ToString())
                        {
                            MultiGridBrokForm.grdTrnBokMultiClient.ItemsSource = _BrokerageDetails.ToList();
                            MultiGridBrokForm.grdTrnBokMultiClient.ShowLoadingPanel = false;
                            IsLoading = false;
                            grdTrnBook.Focus();
                            grdTrnBook.CurrentColumn = grdTrnBook.Columns[0];
                        }
                    }
                    else
                    {
                        IsLoading = false;
                        MultiGridBrokForm.grdTrnBokerage.ShowLoadingPanel = false;
                        MultiGridBrokForm.grdTrnBokMultiTerminal.ShowLoadingPanel = false;
                        MultiGridBrokForm.grdTrnBokMultiSecurity.ShowLoadingPanel = false;
                        MultiGridBrokForm.grdTrnBokMultiClient.ShowLoadingPanel = false;
                    }
                }
                else
                {
                    MultiGridBrokForm.grdTrnBokerage.ShowLoadingPanel = false;
                    MultiGridBrokForm.grdTrnBokMultiTerminal.ShowLoadingPanel = false;
                    MultiGridBrokForm.grdTrnBokMultiSecurity.ShowLoadingPanel = false;
                    MultiGridBrokForm.grdTrnBokMultiClient.ShowLoadingPanel = false;
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                MultiGridBrokForm.grdTrnBokerage.ShowLoadingPanel = false;
                MultiGridBrokForm.grdTrnBokMultiTerminal.ShowLoadingPanel = false;
                MultiGridBrokForm.grdTrnBokMultiSecurity.ShowLoadingPanel = false;
                MultiGridBrokForm.grdTrnBokMultiClient.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
