/*
 * Fills and drives a cash/bank payment entry screen from asynchronous service replies, and decides
 * when keyboard navigation in its voucher grid should add a row. The details reply unpacks eight
 * compressed lists into the lookups, then reads a pipe-delimited string for the lock date, user
 * rights and next cheque number before setting the buttons. The client-validation reply either
 * rejects the account on the focused row and locks its columns, or fills the row with name,
 * branch, default narration and client bank accounts. Those bank accounts are merged into
 * BankNameSC, the list shared with the bank-name lookup column. Each completion handler detaches
 * itself first, so every request needs the handler attached again before it is sent.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;

namespace FenraTo.DayToDay.CBPayment
{
  public partial class CBPayManualEntry : BaseControl, IBaseControl
  {
    /// <summary>
    /// The result list is read by position: 0 series, 1 exchange, 2 branch, 3 product, 4 cash/bank,
    /// 5 purpose, 6 narration and 7 bank details. The handler goes on only when both the error
    /// check and the decompression return true; otherwise it returns before any control is touched.
    /// </summary>
    private void loWebSrv_CashBankPayDetailsCompleted(object sender, DayToDayProxy.CashBankPayDetailsCompletedEventArgs e)
    {
      this.loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(this.loWebSrv_CashBankPayDetailsCompleted);
      this.IsLoading = false;
      List<Model.ListContainer> listContainerList = (List<Model.ListContainer>) null;
      if (!DeCompressor.ErrorHandle(e.Error, string.Empty, (Control) null, string.Empty) || !DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out listContainerList, true, string.Empty, Convert.ToString(e.UserState)))
        return;
      this.leSeries.ItemsSource = (IEnumerable) DeCompressor.Execute<List<Model.getSeriesmaster>>(listContainerList[0].ListItem, string.Empty);
      if (this.lShowDtls)
      {
        List<Model.getSeriesmaster> itemsSource = (List<Model.getSeriesmaster>) this.leSeries.ItemsSource;
        // With lcVoucherNo "ABCDE12", Substring(2, 5) is "CDE12", which is matched against each
        // trimmed SERIESCODE. The loop doesn't break, so the last match wins. lcVoucherNo must be
        // at least 7 characters long.
        for (int index = 0; index <= Enumerable.Count<Model.getSeriesmaster>((IEnumerable<Model.getSeriesmaster>) itemsSource) - 1; ++index)
        {
          if (itemsSource[index].SERIESCODE.ToString().Trim() == this.lcVoucherNo.Substring(2, 5).Trim())
            this.leSeries.SelectedIndex = index;
        }
      }
      else
        this.leSeries.SelectedIndex = 0;
      this.cboExchange.ItemsSource = (IEnumerable) DeCompressor.Execute<List<Model.getExchangemaster>>(listContainerList[1].ListItem, string.Empty);
      // Picks the first exchange whose NPREFERENCE is "1"; if there is none, FirstOrDefault gives
      // null and nothing is selected.
      this.cboExchange.SelectedItem = ((IEnumerable<Model.getExchangemaster>) (List<Model.getExchangemaster>) this.cboExchange.ItemsSource).Where<Model.getExchangemaster>((Func<Model.getExchangemaster, bool>) (x => x.NPREFERENCE == "1")).FirstOrDefault<Model.getExchangemaster>();
      this.leBranchMaster.ItemsSource = (IEnumerable) DeCompressor.Execute<List<Model.GetBranchMaster>>(listContainerList[2].ListItem, string.Empty);
      this.leBranchMaster.SelectedIndex = 0;
      if (!string.IsNullOrWhiteSpace(e.DefBranch))
      {
        List<Model.GetBranchMaster> itemsSource = (List<Model.GetBranchMaster>) this.leBranchMaster.ItemsSource;
        // If no branch matches DefBranch, FirstOrDefault returns null and IndexOf gives -1, so the
        // first branch chosen above stays selected.
        int index = itemsSource.IndexOf(Enumerable.FirstOrDefault<Model.GetBranchMaster>(Enumerable.Where<Model.GetBranchMaster>((IEnumerable<Model.GetBranchMaster>) itemsSource, (Func<Model.GetBranchMaster, bool>) (x => x.BRANCHCODE == e.DefBranch))));
        if (index >= 0)
          this.leBranchMaster.SelectedIndex = index;
      }
      this.listProduct = DeCompressor.Execute<List<Model.GetProductMaster>>(listContainerList[3].ListItem, string.Empty);
      this.cboProduct.ItemsSource = (IEnumerable) this.listProduct;
      // Selects the product whose code is "0", with the last match winning; if none matches, this
      // code sets no selection.
      if (this.listProduct.Count > 0)
      {
        List<Model.GetProductMaster> itemsSource = (List<Model.GetProductMaster>) this.cboProduct.ItemsSource;
        for (int index = 0; index <= this.listProduct.Count - 1; ++index)
        {
          if (itemsSource[index].NPRODUCTCODE.ToString() == "0")
            this.cboProduct.SelectedIndex = index;
        }
      }
      this.leCashbank.ItemsSource = (IEnumerable) DeCompressor.Execute<List<Model.getClientlisttable>>(listContainerList[4].ListItem, string.Empty);
      this.BankBalance = e.BankBalance;
      this.leCashbank.SelectedIndex = 0;
      List<Model.Purposecode> list = DeCompressor.Execute<List<Model.Purposecode>>(listContainerList[5].ListItem, string.Empty);
      this.lePurpose.ItemsSource = (IEnumerable) list;
      this.lePurpose.SelectedIndex = 0;
      // vCBDetail is split on "|": field 0 is the lock date in dd/MM/yyyy, field 1 holds the
      // rights and field 3 the last cheque number. ParseExact throws on any other date layout, and
      // this handler has no catch.
      string[] strArray1 = e.vCBDetail.Split(new string[1]
      {
        "|"
      }, StringSplitOptions.None);
      this.ldLockDate = DateTime.ParseExact(strArray1[0], "dd/MM/yyyy", (IFormatProvider) new CultureInfo("en-GB"));
      // Rights are applied only when field 1 holds a "~" after its first character and at least
      // one series was loaded. For example, "True~False~True" gives Add true, Edit false and
      // Delete true; otherwise the earlier values stay.
      if (!string.IsNullOrWhiteSpace(strArray1[1]) && strArray1[1].IndexOf("~") > 0 && ((List<Model.getSeriesmaster>) this.leSeries.ItemsSource).Count > 0)
      {
        string[] strArray2 = strArray1[1].Split(new string[1]
        {
          "~"
        }, StringSplitOptions.None);
        this.Add = Convert.ToBoolean(strArray2[0]);
        this.Edit = Convert.ToBoolean(strArray2[1]);
        this.Delete = Convert.ToBoolean(strArray2[2]);
      }
      // The next cheque number is the stored one plus one, so "1045" becomes "1046". Leading zeros
      // are lost ("000123" becomes "124"), and a negative or non-numeric value throws.
      if (!string.IsNullOrWhiteSpace(strArray1[3]))
        this.txtCheque.Text = Convert.ToString(Convert.ToUInt32(strArray1[3]) + 1U);
      this.BtnEnableDissable(this.Add, this.Edit, this.Delete, false, false);
      if (this.lShowDtls)
        this.JVEdit("View");
      // A user with no right gets a message when entering a new voucher, or has CrudSlave3
      // disabled when viewing. With any right, CrudSlave3 is enabled unless ZoomFlag is set.
      if (!this.Add && !this.Edit && !this.Delete)
      {
        if (!this.lShowDtls)
          MessageHelper.Show("User don't have rights to access this option");
        else
          this.crud.SetEnable(ButtonType.CrudSlave3, false);
      }
      else if (!this.ZoomFlag)
        this.crud.SetEnable(ButtonType.CrudSlave3, true);
      this.NarrationSC = DeCompressor.Execute<List<Model.getNarrationmaster>>(listContainerList[6].ListItem, string.Empty);
      this._NarrationMaster.ItemsSource = (IEnumerable) this.NarrationSC;
      this.BankNameSC = DeCompressor.Execute<List<Model.BankDetails>>(listContainerList[7].ListItem, string.Empty);
      // An empty bank list turns off ThirdpartychqAccept. The bank-name column stays read-only
      // until a client validates successfully.
      if (this.BankNameSC == null || this.BankNameSC.Count < 1)
        this.ThirdpartychqAccept = false;
      ((DevExpress.Xpf.Grid.LookUp.LookUpEditSettings) this.colBankName.EditSettings).ItemsSource = this.BankNameSC;
      this.colBankName.AllowEditing = DefaultBoolean.False;
    }

    /// <summary>
    /// p_msg starting with "99" means the account was accepted. Any other code rejects it and shows
    /// the text from index 3 on, so "01 Invalid" displays "Invalid". Exceptions are logged rather
    /// than rethrown.
    /// </summary>
    private void loWebSrv_fnVoucherClientValidateCompleted(object sender, DayToDayProxy.fnVoucherClientValidateCompletedEventArgs e)
    {
      this.loWebSrv.fnVoucherClientValidateCompleted -= new EventHandler<DayToDayProxy.fnVoucherClientValidateCompletedEventArgs>(this.loWebSrv_fnVoucherClientValidateCompleted);
      try
      {
        this.IsLoading = false;
        if (!DeCompressor.ErrorHandle(e.Error, string.Empty, (Control) null, string.Empty))
          return;
        string[] strArray;
        if (e.p_msg.Substring(0, 2) != "99")
        {
          // A rejection clears the focused row's name and, unless ReconcileEntry is set, zeroes
          // both amounts. It then locks the entry columns and sets lcErrorOccured.
          this.loBrowse22[this.grAutoCashBank.View.FocusedRowHandle].AcName = string.Empty;
          if (!this.ReconcileEntry)
            this.loBrowse22[this.grAutoCashBank.View.FocusedRowHandle].DrAmount = this.loBrowse22[this.grAutoCashBank.View.FocusedRowHandle].CrAmount = 0.0;
          this.colCheque.AllowEditing = DefaultBoolean.False;
          this.colAcNo.AllowEditing = DefaultBoolean.False;
          this.colBankName.AllowEditing = DefaultBoolean.False;
          this.colDrCr.AllowEditing = DefaultBoolean.False;
          this.colDrAmount.AllowEditing = DefaultBoolean.False;
          this.colCrAmount.AllowEditing = DefaultBoolean.False;
          this.lcErrorOccured = true;
          this.IsLoading = false;
          MessageHelper.Show(e.p_msg.Substring(3), "Message Box", true, this.grAutoCashBank, this.grAutoCashBank.Columns["AcCode"]);
        }
        else
        {
          // On the accepted path the result must hold a "|" after its first character; if not, the
          // handler returns and the columns stay as they were.
          if (e.Result == null || string.IsNullOrWhiteSpace(e.Result) || e.Result.IndexOf("|") <= 0)
            return;
          // One settings object is shared by all four narration columns. Its mask accepts 1 to 45
          // characters drawn from uppercase letters, digits, space and the listed punctuation.
          TextEditSettings textEditSettings = new TextEditSettings();
          textEditSettings.MaskType = MaskType.RegEx;
          textEditSettings.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;./?]{1,45}";
          this.colNarration.EditSettings = (BaseEditSettings) textEditSettings;
          this.colNarrat2.EditSettings = (BaseEditSettings) textEditSettings;
          this.colNarrat3.EditSettings = (BaseEditSettings) textEditSettings;
          this.colNarrat4.EditSettings = (BaseEditSettings) textEditSettings;
          strArray = e.Result.Split(new string[1]
          {
            "|"
          }, StringSplitOptions.None);
          // Result fields: 0 is the row handle, 1 the account name, 4 a voucher number, 5 a branch
          // code and 6 a type text tested for an "In" prefix. The rest of the handler edits the
          // row named in field 0, not the focused row.
          short lnRowId = Convert.ToInt16(strArray[0]);
          // In EDIT mode, a row whose current code is a contra (BANKACCTS or CASH) can't be
          // switched to another kind, so its previous account code is put back. A change from a
          // normal account to a contra is not blocked here.
          if (this.lcMode == "EDIT" && (this.lcCode == "BANKACCTS" && e.lcCode.Trim() != "BANKACCTS" || this.lcCode == "CASH" && e.lcCode.Trim() != "CASH"))
          {
            this.loBrowse22[lnRowId].AcCode = this.loBrowse22[lnRowId].OldAcCode;
            MessageHelper.Show("You cannot edit Contra Account to Normal Account", "Account Problem");
          }
          else
          {
            // lcCode now holds the validated account's code. CreateRow reads it to refuse extra
            // rows on contra entries, and the branch check below tests its prefix.
            this.lcCode = e.lcCode.Trim();
            this.colDrCr.AllowEditing = DefaultBoolean.True;
            this.colDrAmount.AllowEditing = DefaultBoolean.True;
            this.colCrAmount.AllowEditing = DefaultBoolean.False;
            this.colAcNo.AllowEditing = DefaultBoolean.True;
            this.colCheque.AllowEditing = DefaultBoolean.True;
            this.colBankName.AllowEditing = DefaultBoolean.True;
            this.colNarration.AllowEditing = DefaultBoolean.True;
            this.colNarrat2.AllowEditing = DefaultBoolean.True;
            this.colNarrat3.AllowEditing = DefaultBoolean.True;
            this.colNarrat4.AllowEditing = DefaultBoolean.True;
            string str1 = strArray[1];
            this.loBrowse22[lnRowId].AcName = str1;
            // A positive voucher number in field 4 fills the voucher box, runs its lost-focus
            // logic and enables Save. A non-numeric value throws and ends in the catch.
            if (!string.IsNullOrWhiteSpace(strArray[4]) && Convert.ToInt64(strArray[4]) > 0L)
            {
              this.txtvoucher.Text = strArray[4];
              this.txtVouhcerLostfocus();
              this.crud.SetEnable(ButtonType.Save, true);
            }
            string str2 = strArray[5];
            string str3 = (this.leBranchMaster.SelectedItem as Model.GetBranchMaster).BRANCHCODE.ToString();
            // When field 6 starts with "In" and row 0 is being validated, the branch lookup moves
            // to the branch in field 5 if it differs from the one now selected. An unknown code
            // leaves the selection unchanged.
            if (strArray[6].Substring(0, 2) == "In")
            {
              if (lnRowId == 0 && str2 != str3)
              {
                int num = 0;
                foreach (Model.GetBranchMaster getBranchMaster in (List<Model.GetBranchMaster>) this.leBranchMaster.ItemsSource)
                {
                  if (getBranchMaster.BRANCHCODE == str2)
                  {
                    this.leBranchMaster.SelectedIndex = num;
                    break;
                  }
                  ++num;
                }
              }
            }
            // The branch lookup stays enabled only when lnCorrelate is 0, lcCode doesn't start
            // with "In" and BranchEnable is already true. Otherwise BranchEnable is cleared, and
            // this code never sets it back to true.
            if (this.lnCorrelate == 0 && this.lcCode.Substring(0, 2) != "In" && this.BranchEnable)
            {
              this.leBranchMaster.IsEnabled = true;
            }
            else
            {
              this.leBranchMaster.IsEnabled = false;
              this.BranchEnable = false;
            }
            if (this._NarrationMaster.GridControl.ItemsSource != null)
            {
              // The "PY-Default" narration lines are copied into the row only in ADD mode, so an
              // edited voucher keeps its own narration.
              Model.getNarrationmaster getNarrationmaster = Enumerable.FirstOrDefault<Model.getNarrationmaster>(Enumerable.Where<Model.getNarrationmaster>((IEnumerable<Model.getNarrationmaster>) (List<Model.getNarrationmaster>) this._NarrationMaster.GridControl.ItemsSource, (Func<Model.getNarrationmaster, bool>) (x => x.PURPOSE == "PY-Default")));
              if (this.lcMode == "ADD" && getNarrationmaster != null)
              {
                this.loBrowse22[lnRowId].Narration = getNarrationmaster.NARRATION1;
                this.loBrowse22[lnRowId].Narrat2 = getNarrationmaster.NARRATION2;
                this.loBrowse22[lnRowId].Narrat3 = getNarrationmaster.NARRATION3;
                this.loBrowse22[lnRowId].Narrat4 = getNarrationmaster.NARRATION4;
              }
            }
            this.grAutoCashBank.View.CommitEditing();
            this.grAutoCashBank.RefreshData();
            this.lcErrorOccured = false;
            this.VouIncFirst = false;
            this.IsLoading = false;
            // Personal details are loaded for the committed account code. OldAcCode is then
            // updated, so a later contra check in EDIT mode restores this code.
            this.GetPersonalDetail(((object) this.grAutoCashBank.GetCellValue(lnRowId, "AcCode")).ToString(), lnRowId);
            this.loBrowse22[lnRowId].OldAcCode = this.loBrowse22[lnRowId].AcCode;
            strArray = (string[]) null;
            // AccBankDet is split on "|" into entries of the form bankcode~bankname~account. The
            // loop stops before the last segment, so "B1~One~123|B2~Two~456|" yields two entries.
            if (!string.IsNullOrWhiteSpace(e.AccBankDet) && e.AccBankDet.IndexOf("~") > 0)
            {
              strArray = e.AccBankDet.Split(new string[1]
              {
                "|"
              }, StringSplitOptions.None);
              IEnumerable<Model.BankDetails> source = (IEnumerable<Model.BankDetails>) null;
              for (int i = 0; i < strArray.Length - 1; ++i)
              {
                string[] bankCol = strArray[i].Split(new string[1]
                {
                  "~"
                }, StringSplitOptions.None);
                // An entry is added only if this client has no bank row with the same code and
                // account. ValMember joins the code and account, so "B1" and "123" give "B1123".
                if (Enumerable.FirstOrDefault<Model.BankDetails>(Enumerable.Where<Model.BankDetails>((IEnumerable<Model.BankDetails>) this.BankNameSC, (Func<Model.BankDetails, bool>) (x => x.ClientCode == this.loBrowse22[lnRowId].AcCode.Trim() && x.Bankcode == bankCol[0].Trim() && x.Account == bankCol[2].Trim()))) == null)
                  this.BankNameSC.Add(new Model.BankDetails() { ClientCode = this.loBrowse22[lnRowId].AcCode.Trim(), Bankcode = bankCol[0].Trim(), BankName = bankCol[1].Trim(), Account = bankCol[2].Trim(), ValMember = bankCol[0].Trim() + bankCol[2].Trim() });
                // The sorted sequence is lazy and is only materialised below. The new list is
                // ordered by ClientCode, then BankName.
                source = Enumerable.ThenBy<Model.BankDetails, string>(Enumerable.OrderBy<Model.BankDetails, string>((IEnumerable<Model.BankDetails>) this.BankNameSC, (Func<Model.BankDetails, string>) (x => x.ClientCode)), (Func<Model.BankDetails, string>) (BankDetails => BankDetails.BankName));
                if (i == 0)
                {
                  // Only the first entry fills the row's bank fields, and only in ADD mode. Every
                  // entry marks the row as having client bank details.
                  if (this.lcMode == "ADD")
                  {
                    this.loBrowse22[lnRowId].Bankcode = bankCol[0];
                    this.loBrowse22[lnRowId].BankName = bankCol[1];
                    this.loBrowse22[lnRowId].Account = bankCol[2];
                    this.loBrowse22[lnRowId].ValMember = bankCol[0].Trim() + bankCol[2].Trim();
                  }
                }
                this.loBrowse22[lnRowId].ClientBankDet = true;
              }
              this.BankNameSC = new List<Model.BankDetails>(source);
              this.colNarrat4.AllowEditing = DefaultBoolean.True;
              this.colNarrat3.AllowEditing = DefaultBoolean.True;
              this.colNarrat2.AllowEditing = DefaultBoolean.True;
              this.colNarration.AllowEditing = DefaultBoolean.True;
              this.colCheque.AllowEditing = DefaultBoolean.True;
              this.colBankName.AllowEditing = DefaultBoolean.True;
              this.colAcNo.AllowEditing = DefaultBoolean.True;
            }
            // The lookup always receives at least one row; a blank placeholder is added when the
            // list is empty.
            if (this.BankNameSC == null)
              this.BankNameSC = new List<Model.BankDetails>();
            if (this.BankNameSC.Count == 0)
              this.BankNameSC.Add(new Model.BankDetails() { ClientCode = "", Bankcode = "", BankName = "", chequeno = 0.0, Account = "" });
            ((DevExpress.Xpf.Grid.LookUp.LookUpEditSettings) this.colBankName.EditSettings).ItemsSource = this.BankNameSC;
            // Moves focus to the Dr/Cr column and opens its editor, so entry continues from the
            // validated row.
            this.grAutoCashBank.CurrentColumn = (ColumnBase) this.colDrCr;
            this.grAutoCashBank.View.ShowEditor();
          }
        }
      }
      catch (Exception ex)
      {
        this.IsLoading = false;
        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
      }
    }

    private void loWebAddonSrv_DuplicateChequeNoCompleted(object sender, AsyncCompletedEventArgs e)
    {
      this.loWebAddonSrv.DuplicateChequeNoCompleted -= new EventHandler<AsyncCompletedEventArgs>(this.loWebAddonSrv_DuplicateChequeNoCompleted);
      this.IsLoading = false;
      // The warning is tied to the cheque box; focus moves on to the amount only when the check
      // reports no error.
      if (!DeCompressor.ErrorHandle(e.Error, "Cheque Duplication", (Control) this.txtCheque, string.Empty))
        return;
      this.txtAmount.Focus();
    }

    /// <summary>
    /// Tab asks for a new row only on the last visible row and the last visible column. Enter does
    /// so on the last row within the last four visible columns, so with 10 visible columns indexes
    /// 6 to 9 qualify. Any exception is logged and yields false.
    /// </summary>
    private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
    {
      try
      {
        if (e.Key == Key.Tab)
          return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == ((GridViewBase) view).VisibleColumns.Count - 1;
        if (e.Key == Key.Return)
          return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex >= ((GridViewBase) view).VisibleColumns.Count - 4;
        return false;
      }
      catch (Exception ex)
      {
        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
        return false;
      }
    }

    /// <summary>
    /// The focused row is checked in this order: account code, Dr amount, Cr amount, then the
    /// contra rule. The cells are read before the DEL check, and a null amount cell makes the
    /// double cast throw, which is logged.
    /// </summary>
    private void CreateRow()
    {
      try
      {
        string cellValue1 = (string) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "AcCode");
        string cellValue3 = (string) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "DrCr");
        double cellValue4 = (double) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "DrAmount");
        double cellValue5 = (double) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "CrAmount");
        if (this.lcMode == "DEL")
          return;
        if (string.IsNullOrWhiteSpace(cellValue1))
          MessageHelper.Show("Account Code Cannot be Empty", "Message", true, this.grAutoCashBank, this.grAutoCashBank.Columns["AcCode"]);
        else if (cellValue3 == "Dr" && cellValue4 == 0.0)
          MessageHelper.Show("Payment Debit amount should be greater than Zero", "Message", true, this.grAutoCashBank, this.grAutoCashBank.Columns["DrAmount"]);
        else if (cellValue3 == "Cr" && cellValue5 == 0.0)
          MessageHelper.Show("Payment Credit amount should be greater than Zero", "Message", true, this.grAutoCashBank, this.grAutoCashBank.Columns["CrAmount"]);
        else if (this.lcCode == "BANKACCTS" || this.lcCode == "CASH")
        {
          MessageHelper.Show("Contra Entry cannot contain multiple Voucher Details", "Message", true, this.grAutoCashBank, this.grAutoCashBank.Columns["AcCode"]);
        }
        else
        {
          this.grAutoCashBank.View.CommitEditing();
          // The new row defaults to Dr with zero amounts and carries the focused row's four
          // narration lines forward.
          this.loBrowse22.Add(new Model.CashBankFillGrid() { AcCode = " ", AcName = " ", DrCr = "Dr", DrAmount = 0.0, CrAmount = 0.0, Narration = (string) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "Narration"), Narrat2 = (string) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "Narrat2"), Narrat3 = (string) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "Narrat3"), Narrat4 = (string) this.grAutoCashBank.GetCellValue(this.grvwAutoCashBank.FocusedRowHandle, "Narrat4"), Temp = " ", Bankcode = " " });
          this.grAutoCashBank.ItemsSource = this.loBrowse22;
          this.grAutoCashBank.View.CommitEditing();
          // Focus goes to the account code of the new last row. Debit is made focusable and credit
          // is not, to match the Dr default.
          this.grvwAutoCashBank.MoveLastRow();
          this.grAutoCashBank.CurrentColumn = (ColumnBase) this.grAutoCashBank.Columns["AcCode"];
          this.colDrAmount.TabStop = true;
          this.colDrAmount.AllowFocus = true;
          this.colCrAmount.AllowFocus = false;
        }
      }
      catch (Exception ex)
      {
        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
      }
    }

    /// <summary>
    /// Returns true only for Tab on the last visible column of a row that isn't the last, where
    /// focus should wrap to the next row's start.
    /// </summary>
    private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
    {
      if (view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == ((GridViewBase) view).VisibleColumns.Count - 1)
        return e.Key == Key.Tab;
      return false;
    }

    private void PART_Editor_KeyDown(object sender, KeyEventArgs e)
    {
      // Keeps the narration editor's current text in CurrentNarration each time a key is pressed
      // in it.
      this.CurrentNarration = (sender as ButtonEdit).Text;
    }
  }
}
