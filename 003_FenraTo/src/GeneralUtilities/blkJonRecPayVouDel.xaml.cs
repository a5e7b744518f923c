/*
 * Runs one screen whose behaviour depends on the option name passed to the constructor. For
 * brbulkdel1632 and brbulkdel1634 it checks a start and end voucher number and their prefixes,
 * then calls a bulk-delete service. For brAddonUtili1398, braddon32717, brPersonalAd2822 and
 * braddon32995 it hides the voucher range. On OK it then sends the selected grid rows, the option
 * name itself, or an audit-branch save request. brAddonUtili1398 and brPersonalAd2822 first fetch
 * a role flag that enables or disables the process button, and brAddonUtili1398 also fills a
 * selectable grid. Each completion handler unsubscribes itself, clears the loading flag and
 * reports the outcome.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using FenraTo.AddonProxy;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.MISReportProxy;
using Model;
using System.ServiceModel;

namespace FenraTo.GeneralUtilities
{
	/// <summary>
	/// Interaction logic for blkJonRecPayVouDel.xaml
	/// </summary>
	public partial class BlkJonRecPayVouDel : BaseControl, IBaseControl
	{
		/// <summary>
		/// Filled by GetTitle, which resets it to empty at the start of every call.
		/// </summary>
		string _Title = string.Empty;
		/// <summary>
		/// Every branch in this class compares against this value, so a name matching none of the
		/// six gets no title, no screen name and no messages.
		/// </summary>
		string _OptionName = string.Empty;
        /// <summary>
        /// LoadData and each OK request assign a new client here, so this field refers to the
        /// client whose completion handler is waiting.
        /// </summary>
        AddonServiceClient mClient = null;
        /// <summary>
        /// Created only when OK is pressed under brPersonalAd2822.
        /// </summary>
        MISReportsServiceClient mprox = null;
        /// <summary>
        /// Read only when CheckRole has to build its own client and point it at Current_Url.
        /// </summary>
        App app = (App)Application.Current;

		public BlkJonRecPayVouDel(string OptName)
		{
            InitializeComponent();
            _OptionName = OptName;
            // For brAddonUtili1398, LoadData runs before CheckRole, so CheckRole finds mClient
            // already set and reuses it without changing its endpoint address.
            if (_OptionName.Equals("brAddonUtili1398") || _OptionName.Equals("braddon32717") || _OptionName == "brPersonalAd2822" || _OptionName.Equals("braddon32995")) { LayStartVoucher.Visibility = LayEndVoucher.Visibility = Visibility.Hidden; if (_OptionName.Equals("brAddonUtili1398")) { LayNilBrokerage.Visibility = Visibility.Visible; LoadData(); } if (_OptionName == "brPersonalAd2822" || _OptionName == "brAddonUtili1398") CheckRole(); }
            ctxtStartVou.Text = ctxtEndVou.Text = string.Empty;
            // The OK and Info hooks plus the shortcut grid are wired the same way for every
            // option.
            _CurrActionControl = btnBasic;
            ButtonNavigation();
            ShortCutBind();
 	    }

        /// <summary>
        /// Requests a role keyword, FINPOSNOENCRYPT for brPersonalAd2822 and NILBROKERAGE
        /// otherwise; the reply decides whether the process button stays usable.
        /// </summary>
        void CheckRole()
        {
            if (mClient == null)
            {
                mClient = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                mClient.Endpoint.Address = endpoint;
            }
            // Added on each call and removed again by the handler itself, so each request fires it
            // once.
            mClient.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mClient_GetRolesDetailsCompleted);
            if (_OptionName == "brPersonalAd2822") mClient.GetRolesDetailsAsync("FINPOSNOENCRYPT", "", "");
            else mClient.GetRolesDetailsAsync("NILBROKERAGE", "", "");
        }

        /// <summary>
        /// Only the first element of the result is read, as a Boolean. False disables the process
        /// button and warns the user; a null or empty result leaves the button as it was.
        /// </summary>
        void mClient_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            mClient.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mClient_GetRolesDetailsCompleted);
            if (e.Error != null) MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                btnBasic.EnableButton(ButtonType.BtnProcess, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                }
            }
        }

        /// <summary>
        /// Always builds a fresh client, and holds the loading indicator while the exchange master
        /// request runs.
        /// </summary>
        void LoadData()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateAddonServiceClient();
            mClient.ExchangeMasterCompleted += new EventHandler<ExchangeMasterCompletedEventArgs>(mClient_ExchangeMasterCompleted);
            mClient.ExchangeMasterAsync(null);
        }

        void mClient_ExchangeMasterCompleted(object sender, ExchangeMasterCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.SettlementBooktype> _lst = new List<Model.SettlementBooktype>();
            // If either the error check or the decompression fails, the grid keeps whatever
            // ItemsSource it had before.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _lst))
            {
                gcNilBrokerage.ItemsSource = _lst;
            }
        }

		/// <summary>
		/// Both hooks return true whatever happens, because validation problems are reported
		/// through message boxes instead of the return value.
		/// </summary>
		void ButtonNavigation()
		{
			btnBasic.OkFunc = new Func<bool>(() =>
														{
															OkButton_Click();
															return true;
														});

			btnBasic.InfoFunc = new Func<bool>(() =>
													   {
														   InfoClick();
														   return true;
													   });
		}

        void OkButton_Click()
        {
            if (_OptionName.Equals("brAddonUtili1398") || _OptionName.Equals("braddon32717") || _OptionName == "brPersonalAd2822" || _OptionName.Equals("braddon32995"))
            {
                IsLoading = true;
                string s = string.Empty;
                if (_OptionName.Equals("brAddonUtili1398"))
                {
                    var Lst = (gcNilBrokerage.ItemsSource as List<Model.SettlementBooktype>);
                    // If the grid was never filled, nothing is sent and the loading indicator is
                    // cleared at once.
                    if (Lst == null) { IsLoading = false; return; }
                    foreach (Model.SettlementBooktype item in Lst)
                    {
                        // Each row with NSelect equal to 1 adds "Code~GroupCode~|". For example,
                        // rows A/G1 and B/G2 selected give "A~G1~|B~G2~|". With no rows selected,
                        // an empty string is sent.
                        if (item.NSelect == 1) s = s + item.Code + "~" + item.GroupCode + "~" + "|";
                    }
                    Lst = null;
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.NilBrokerageCompleted += new EventHandler<NilBrokerageCompletedEventArgs>(mClient_NilBrokerageCompleted);
                    mClient.NilBrokerageAsync(s);
                }
                else if (_OptionName == "brPersonalAd2822")
                {
                    mprox = ServiceFactory.CreateMISReportsClient();
                    mprox.SaveAuditBranchCompleted +=	new EventHandler<SaveAuditBranchCompletedEventArgs>(mprox_SaveAuditBranchCompleted);
                    mprox.SaveAuditBranchAsync(_OptionName);
                }
                else
                {
                    // For braddon32717 and braddon32995 the option name itself goes through the
                    // NilBrokerage call, and the completion handler picks the message by option
                    // name.
                    s = _OptionName;
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.NilBrokerageCompleted += new EventHandler<NilBrokerageCompletedEventArgs>(mClient_NilBrokerageCompleted);
                    mClient.NilBrokerageAsync(s);
                }
            }
            else
            {
                // The checks run in order and only the first failure is reported. For an option
                // other than the two voucher options, blank fields show no message, but no request
                // is sent either.
                if (string.IsNullOrWhiteSpace(ctxtStartVou.Text)) { if (_OptionName == "brbulkdel1632") MessageHelper.Show("Start JV No cannot be Blank", "Start JV Problem"); else if (_OptionName == "brbulkdel1634") MessageHelper.Show("Start Cash Bank Receipt No cannot be Blank", "Start Receipt Problem"); }
                else if (string.IsNullOrWhiteSpace(ctxtEndVou.Text)) { if (_OptionName == "brbulkdel1632") MessageHelper.Show("End JV No cannot be Blank", "End JV Problem"); else if (_OptionName == "brbulkdel1634") MessageHelper.Show("End Cash Bank Receipt No cannot be Blank", "End Receipt Problem"); }
                else if (_OptionName == "brbulkdel1632" && (!ctxtEndVou.Text.StartsWith("JV", StringComparison.Ordinal) || !ctxtStartVou.Text.StartsWith("JV", StringComparison.Ordinal))) { MessageHelper.Show("Journal Voucher should begin With JV as Prefix", "Journal Problem"); }
                else if (_OptionName == "brbulkdel1634" && (!ctxtEndVou.Text.StartsWith("RE", StringComparison.Ordinal) && !ctxtEndVou.Text.StartsWith("PY", StringComparison.Ordinal) || !ctxtStartVou.Text.StartsWith("RE", StringComparison.Ordinal) && !ctxtStartVou.Text.StartsWith("PY", StringComparison.Ordinal))) { MessageHelper.Show("Receipt-Payment Voucher should begin With RE-PY as Prefix", "Receipt-Payment Problem"); }
                else
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.SPBulkVouchDelCompleted += new EventHandler<SPBulkVouchDelCompletedEventArgs>(mClient_SPBulkVouchDelCompleted);
                    mClient.SPBulkVouchDelAsync(ctxtStartVou.Text, ctxtEndVou.Text, _OptionName);
                    // The loading indicator is turned on only after the request has been issued.
                    IsLoading = true;
                }
            }
        }

		void InfoClick()
		{
			ShowShortcutKeyInfo = true;
		}

		/// <summary>
		/// Builds one shortcut row, Alt + O for OK, tagged with a screen name chosen from the
		/// option.
		/// </summary>
		void ShortCutBind()
		{
			List<AppControls.tbllds> _lst = new List<AppControls.tbllds>();
			string _ScreenName = string.Empty;

            if (_OptionName == "brbulkdel1632") _ScreenName = "BULKJVDELETION";
            else if (_OptionName == "brbulkdel1634") _ScreenName = "BULKRECPAYDELETION";
            else if (_OptionName == "brPersonalAd2822") _ScreenName = "FINPOSNONENCRYPT";
            else if (_OptionName == "braddon32717") _ScreenName = "";
            else if (_OptionName == "braddon32995") _ScreenName = ""; 
            else if (_OptionName == "brAddonUtili1398") _ScreenName = "NILBROKERAGE";
			_lst.Add(new AppControls.tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok Click", STr4 = _ScreenName });
			ShortcutKeyInfo.FillGrid(_lst);
			_lst = null;
		}
        /// <summary>
        /// Serves the brAddonUtili1398, braddon32717 and braddon32995 requests; which message
        /// appears depends on the option name.
        /// </summary>
        void mClient_NilBrokerageCompleted(object sender, NilBrokerageCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.NilBrokerageCompleted -= new EventHandler<NilBrokerageCompletedEventArgs>(mClient_NilBrokerageCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (_OptionName.Equals("braddon32717") || _OptionName.Equals("braddon32995")) MessageHelper.Show("Save Successfully", "Save", btnBasic);
                else  MessageHelper.Show("Brokerage Code has been Marked as NIL");
            }
        }

        void mprox_SaveAuditBranchCompleted(object sender, SaveAuditBranchCompletedEventArgs e)
        {
            IsLoading = false;
            mprox.SaveAuditBranchCompleted -= new EventHandler<SaveAuditBranchCompletedEventArgs>(mprox_SaveAuditBranchCompleted); 
            // The success message is shown only when the error check passes.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                  MessageHelper.Show("Record Updated Successfully");
            }                
        }

		/// <summary>
		/// On success both range fields are cleared, so a second OK cannot resend the same range.
		/// The message then hands focus to the start field.
		/// </summary>
		void mClient_SPBulkVouchDelCompleted(object sender, SPBulkVouchDelCompletedEventArgs e)
		{
			mClient.SPBulkVouchDelCompleted -= new EventHandler<SPBulkVouchDelCompletedEventArgs>(mClient_SPBulkVouchDelCompleted);
			IsLoading = false;
			if (DeCompressor.ErrorHandle(e.Error))
			{
				ctxtStartVou.Text = ctxtEndVou.Text = string.Empty;
				if (_OptionName == "brbulkdel1632") MessageHelper.Show("Journal Entries Deleted Successfully", "Journal Entries Deletion", ctxtStartVou);
				else if (_OptionName == "brbulkdel1634") MessageHelper.Show("Cash Bank Entries Deleted Successfully", "Cash-Bank Entries Deletion", ctxtStartVou);
			}
		}

		/// <summary>
		/// The voucher options leave lgroupMain's header as declared in the markup; the other four
		/// overwrite it with their title. An unknown option returns an empty string.
		/// </summary>
		public string GetTitle()
		{
			_Title = string.Empty;
			if (_OptionName == "brbulkdel1632") _Title = "Journal Voucher";
			else if (_OptionName == "brbulkdel1634") _Title = "Cash-Bank Voucher";
			else if (_OptionName == "brAddonUtili1398") { _Title = "Nil Brokerage"; lgroupMain.Header = _Title; }
            else if (_OptionName == "braddon32717") { _Title = "Institutional $ Marker"; lgroupMain.Header = _Title; }
            else if (_OptionName == "brPersonalAd2822") { _Title = "Financial description non-encrypt"; lgroupMain.Header = _Title; }
            else if (_OptionName == "braddon32995") { _Title = "Create T1 Scrip Book Type"; lgroupMain.Header = _Title; }
			return _Title;
		}

		public System.Windows.Controls.Control DefaultFocusableControl
		{
			// Returns the start voucher box even under the options that hide it.
			get { return ctxtStartVou; }
		}

		/// <summary>
		/// All four addon handlers are detached before Abort, so a reply arriving afterwards does
		/// not run these methods against the control fields set to null below.
		/// </summary>
		public void Dispose()
		{
			if(mClient!=null)
			{
				mClient.SPBulkVouchDelCompleted -= new EventHandler<SPBulkVouchDelCompletedEventArgs>(mClient_SPBulkVouchDelCompleted);
				mClient.NilBrokerageCompleted -= new EventHandler<NilBrokerageCompletedEventArgs>(mClient_NilBrokerageCompleted);
                mClient.ExchangeMasterCompleted -= new EventHandler<ExchangeMasterCompletedEventArgs>(mClient_ExchangeMasterCompleted);
                mClient.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mClient_GetRolesDetailsCompleted);
				mClient.Abort();
				mClient = null;
			}
			_Title = null;
			_OptionName = null;
			btnBasic = null;
			colBookType = null;
			colBookTypeCode = null;
			colExchange = null;
			colSymbol = null;
			ctxtEndVou = null;
			ctxtStartVou = null;
			LayEndVoucher = null;
			LayNilBrokerage = null;
			LayStartVoucher = null;
			lgroupMain = null;
			// The grid's items and columns are cleared before the reference is dropped.
			if(gcNilBrokerage != null)
			{
				gcNilBrokerage.ItemsSource = null;
				gcNilBrokerage.Columns.Clear();
				gcNilBrokerage = null;
			}			
			gvNilBrokerage = null;
		}
	}
}
