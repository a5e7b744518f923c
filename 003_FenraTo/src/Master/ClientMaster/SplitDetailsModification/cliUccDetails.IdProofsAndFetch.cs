/*
 * Drives the client UCC details panel: it keeps the proof-of-identity and address fields in step
 * with what the user has typed, and it loads one client's UCC record from the master service. The
 * client-category dropdown locks or unlocks the name, person and date editors. While the screen is
 * in the "Updated" state, a change of category re-filters the FATCA category list held in
 * _fatcaCategory. Each proof-number box enables its dependent place and date editors when it holds
 * text, and clears and disables them when it is blank. A fetch goes from the OK click, which sets
 * loClientCodeCheck, through FetchingRecord, which stores a new service client in loWebSrv and
 * attaches a one-shot completion handler. That handler fills the form through FillText and moves
 * the pager to the returned row number.
 */
using AppControls;
using FenraTo.LDErrorWriter;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>Interaction logic cliUccDetails.xaml</summary>
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Runs when the dropdown popup closes, not on every change of selection. Both branches
        /// clear the UCC name and person boxes, so closing the popup again wipes whatever was typed
        /// there. The agreement and birth dates only change their read-only state; their values are
        /// kept.
        /// </summary>
        private void cboClientCat_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // This is an exact, case-sensitive match on the displayed text, so any other spelling
            // falls into the unlocked branch.
            if (cboClientCat.Text == "Individual")
            {
                txtuccname.IsReadOnly = true;
                txtuccperson.IsReadOnly = true;
                txtuccname.Text = string.Empty;
                txtuccperson.Text = string.Empty;
                dttxtuccagree.IsReadOnly = true;
                dttxtuccdob.IsReadOnly = true;
            }
            else
            {
                txtuccname.Text = "";
                txtuccperson.Text = "";
                txtuccname.IsReadOnly = false;
                txtuccperson.IsReadOnly = false;
                dttxtuccagree.IsReadOnly = false;
                dttxtuccdob.IsReadOnly = false;
            }
        }

        private void cboClientCat_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            
            // Outside the "Updated" state the FATCA combo keeps whatever list it already holds.
            if(CurrCRUDState == "Updated")

            {
                IEnumerable<ClientUccCategoryMasterSC> _lstFatcaCategory;
                List<ClientUccCategoryMasterSC> _subTypeCat;
                // The `as` cast gives null when nothing is selected or the item is of another
                // type, and the FATCA combo is then left unchanged.
                var _objUccCategory = cboClientCat.SelectedItem as ClientUccCategoryMasterSC;
                if (_objUccCategory != null)
                {
                    // Keeps only the entries of the full _fatcaCategory list whose
                    // FatcaClientCategory equals that of the chosen category. Where is lazy, so
                    // the filter actually runs at ToList below.
                    _lstFatcaCategory = _fatcaCategory.Where(x => x.FatcaClientCategory == _objUccCategory.FatcaClientCategory);
                    _subTypeCat = new List<ClientUccCategoryMasterSC>();
                    // Copying the results into a new list binds the combo to a fixed snapshot
                    // rather than to the lazy query.
                    _subTypeCat.AddRange(_lstFatcaCategory.ToList());
                    cbcFatcaCategory.ItemsSource = _subTypeCat;
                    cbcFatcaCategory.DisplayMember = "TaxStatusDesc";
                    // Display and value both use TaxStatusDesc, so the combo's selected value is
                    // the description text itself.
                    cbcFatcaCategory.ValueMember = "TaxStatusDesc";
                    // Picks the first match in _fatcaCategory order. For example, if entries 3, 7
                    // and 9 share the category, entry 3 becomes selected.
                    cbcFatcaCategory.SelectedIndex = 0;
                }
            }
            
            
        }

        /// <summary>
        /// Unlike most of the proof handlers below, this one does not reset the issue or expiry
        /// date values when the number is cleared.
        /// </summary>
        private void txtpassportno_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // A value made only of spaces counts as blank, so the dependent fields are cleared
                // and disabled.
                if (string.IsNullOrWhiteSpace(txtpassportno.Text))
                {
                    txtpassportplace.Text = "";
                    txtpassportplace.IsEnabled = false;
                    dttxtpassport.IsEnabled = false;
                    dttxtxp.IsEnabled = false;
                    txtpassportno.IsTabStop = true;

                }
                else
                {
                    txtpassportplace.IsEnabled = true;
                    dttxtpassport.IsEnabled = true;
                    dttxtxp.IsEnabled = true;
                    // Focus is queued on the dispatcher so that it runs after the current focus
                    // change finishes, instead of competing with the move the user is already
                    // making.
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtpassportplace.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Follows the same pattern for the voter ID: a blank number clears the place box and
        /// resets the date.
        /// </summary>
        private void txtvoterid_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtvoterid.Text))
                {
                    txtvoter.Text = "";
                    txtvoter.IsEnabled = false;
                    dttxtvoter.IsEnabled = false;
                    // new DateTime() is DateTime.MinValue (1 January 0001), and it serves as the
                    // cleared date here and in the handlers below.
                    dttxtvoter.DateTime = new DateTime();

                }
                else
                {
                    txtvoter.IsEnabled = true;
                    dttxtvoter.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtvoter.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The registration number controls two text boxes, place and authority, and both are
        /// cleared and disabled together when it is blank.
        /// </summary>
        private void txtregno_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtregno.Text))
                {
                    txtregplace.Text = "";
                    txtregauth.Text = "";
                    txtregplace.IsEnabled = false;
                    txtregauth.IsEnabled = false;
                    dttxtreg.IsEnabled = false;
                    dttxtreg.DateTime = new DateTime();
                }
                else
                {
                    txtregplace.IsEnabled = true;
                    txtregauth.IsEnabled = true;
                    dttxtreg.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtregplace.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The driving licence has two dates, issue and expiry, and both are reset to
        /// DateTime.MinValue when the number is blank.
        /// </summary>
        private void txtdrvno_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtdrvno.Text))
                {
                    txtdrivingplace.Text = "";
                    txtdrivingplace.IsEnabled = false;
                    dttxtdrv.IsEnabled = false;
                    dttxtdrvxp.IsEnabled = false;
                    dttxtdrv.DateTime = new DateTime();
                    dttxtdrvxp.DateTime = new DateTime();
                }
                else
                {
                    txtdrivingplace.IsEnabled = true;
                    dttxtdrv.IsEnabled = true;
                    dttxtdrvxp.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtdrivingplace.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The handlers from here on follow one shape: one text box and one date editor depend on
        /// the number box. A blank number clears both and disables them; any text enables them and
        /// moves focus to the text box.
        /// </summary>
        private void txtrationno_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtrationno.Text))
                {
                    txtration.Text = "";
                    txtration.IsEnabled = false;
                    dttxtration.IsEnabled = false;
                    dttxtration.DateTime = new DateTime();
                }
                else
                {
                    txtration.IsEnabled = true;
                    dttxtration.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtration.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtLease_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtLease.Text))
                {
                    txtleaseplace.Text = "";
                    txtleaseplace.IsEnabled = false;
                    dttxtlease.IsEnabled = false;
                    dttxtlease.DateTime = new DateTime();
                }
                else
                {
                    txtleaseplace.IsEnabled = true;
                    dttxtlease.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtleaseplace.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtresi_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtresi.Text))
                {
                    txtresiplace.Text = "";
                    txtresiplace.IsEnabled = false;
                    dttxtresi.IsEnabled = false;
                    dttxtresi.DateTime = new DateTime();
                }
                else
                {
                    txtresiplace.IsEnabled = true;
                    dttxtresi.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtresiplace.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtgasprovider_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtgasprovider.Text))
                {
                    txtgasbill.Text = "";
                    txtgasbill.IsEnabled = false;
                    dttxtgasbill.IsEnabled = false;
                    dttxtgasbill.DateTime = new DateTime();
                }
                else
                {
                    txtgasbill.IsEnabled = true;
                    dttxtgasbill.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtgasbill.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtinsurance_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtinsurance.Text))
                {
                    txtinspolicy.Text = "";
                    txtinspolicy.IsEnabled = false;
                    dttxtinsdate.IsEnabled = false;
                    dttxtinsdate.DateTime = new DateTime();
                }
                else
                {
                    txtinspolicy.IsEnabled = true;
                    dttxtinsdate.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtinspolicy.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txttelprovider_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txttelprovider.Text))
                {
                    txttelbill.Text = "";
                    txttelbill.IsEnabled = false;
                    dttxttel.IsEnabled = false;
                    dttxttel.DateTime = new DateTime();
                }
                else
                {
                    txttelbill.IsEnabled = true;
                    dttxttel.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txttelbill.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtelecprovider_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtelecprovider.Text))
                {
                    txtelecbill.Text = "";
                    txtelecbill.IsEnabled = false;
                    dttxtelec.IsEnabled = false;
                    dttxtelec.DateTime = new DateTime();
                }
                else
                {
                    txtelecbill.IsEnabled = true;
                    dttxtelec.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtelecbill.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void txtSociety_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(txtSociety.Text))
                {
                    txtsocietyname.Text = "";
                    txtsocietyname.IsEnabled = false;
                    dttxtscobill.IsEnabled = false;
                    dttxtscobill.DateTime = new DateTime();
                }
                else
                {
                    txtsocietyname.IsEnabled = true;
                    dttxtscobill.IsEnabled = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        txtsocietyname.Focus();
                    });
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region PagerCode
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
        }
        #endregion

        #region FetchingRecord
        private void navCrudOK_Click(object sender, MouseButtonEventArgs e)
        {
            // The flag is set before validation so that the completion handler knows this fetch
            // came from a typed client code and may report "not found".
            this.loClientCodeCheck = true;
            if (string.IsNullOrWhiteSpace(txtClientcode.Text))
            {
                // An empty or whitespace-only code stops the fetch, and the message is shown
                // against the client code box.
                MessageHelper.Show("Please Enter Client Code", "Message Box", txtClientcode);
                return;
            }
            else
            {
                // Passing null for the record number makes the lookup rely on the client code
                // alone.
                FetchingRecord(null, txtClientcode.Text);
            }
        }

        // Written from the callers (no piece holds the record fetch), as the sibling split-details screens fetch:
        // GetUccDetails for the client (or the record number), the reply filled through FillText.
        public void FetchingRecord(int? nRecordNo, string cclientcode)
        {
            try
            {
                // Raises the busy indicator. The completion handler lowers it again, both on
                // success and in its exception path; if this try block throws, it stays raised.
                IsLoading = true;
                // A fresh client is created for each fetch and kept in loWebSrv, which the
                // completion handler then uses to detach itself.
                loWebSrv = ServiceFactory.CreateMasterClient();
                // The handler is attached before the async call starts, so the completion cannot
                // be missed.
                loWebSrv.GetUccDetailsCompleted += new EventHandler<MasterProxy.GetUccDetailsCompletedEventArgs>(loWebSrv_GetUccDetailsCompleted);
                // Passes the record number, a false flag, the client code and a null user state.
                // The reply arrives later in loWebSrv_GetUccDetailsCompleted.
                loWebSrv.GetUccDetailsAsync(nRecordNo, false, cclientcode, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void loWebSrv_GetUccDetailsCompleted(object sender, MasterProxy.GetUccDetailsCompletedEventArgs e)
        {
            try
            {
                // Detaching first means each request triggers this handler once, and the next
                // FetchingRecord attaches it again on its new client.
                loWebSrv.GetUccDetailsCompleted -= loWebSrv_GetUccDetailsCompleted;
                List<ListContainer> lcUcc = null;
                // The indicator is cleared before the result is checked, so it drops even when the
                // service reports an error.
                IsLoading = false;
                // Both steps must succeed. ErrorHandle checks e.Error first, and only then does
                // Execute decompress e.Result into lcUcc. If ErrorHandle returns false, Execute is
                // skipped and lcUcc stays null.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lcUcc, true, "", ""))
                {
                    // An empty list means no record matched. The "not found" message is shown only
                    // when loClientCodeCheck is set, so a fetch started without the OK click,
                    // which is the only place shown that sets the flag, stays silent.
                    if (lcUcc.Count > 0)
                    {
                        // FillText receives the whole container list. The first container's
                        // ListItem is then decompressed again, here only to read the row number.
                        FillText(lcUcc);
                        var GetClientUccDetails = DeCompressor.Execute<List<getcliuccdetails>>(lcUcc[0].ListItem, "");
                        if (GetClientUccDetails != null && GetClientUccDetails.Count > 0)
                        {
                            // The first row's NROWNUMBER becomes the current record for the pager.
                            // For example, a row number of 42 sets _CurrRec to 42 and shows "42"
                            // in the pager's top box.
                            ln_RecNo = GetClientUccDetails.FirstOrDefault().NROWNUMBER;
                            myPager._CurrRec = ln_RecNo.Value;
                            myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                        }
                    }
                    else if (loClientCodeCheck)
                        MessageHelper.Show("Client Code not Found ", "Message Box", txtClientcode);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This alternate completion handler detaches itself and, when both the error check and the
        /// decompression succeed, applies e.RoleButton to the crud toolbar through
        /// Helper.RoleButton. It does not fill the form.
        /// </summary>
        private void loWebSrv_GetUccDetailsCompleted1(object sender, MasterProxy.GetUccDetailsCompletedEventArgs e)
        {
            try
            {
                loWebSrv.GetUccDetailsCompleted -= loWebSrv_GetUccDetailsCompleted1;
                List<ListContainer> lcUcc = null;
                IsLoading = false;
                // The decompressed lcUcc is not read here; only the success of the two checks
                // decides whether the role buttons are applied.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lcUcc, true, "", ""))
                    Helper.RoleButton(crud, e.RoleButton);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Leaving a non-blank client code box only moves focus to the OK control; the fetch still
        /// waits for navCrudOK_Click.
        /// </summary>
        private void txtClientcode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtClientcode.Text))
                navCrudOK.Focus();
        }
    }
}
