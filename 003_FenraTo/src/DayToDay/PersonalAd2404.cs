/*
 * A screen that fetches data-migration rows from a day-to-day service for each category picked in
 * cboOptionType and shows every non-empty reply as a read-only grid in its own tab, and that
 * downloads a zip from an addon service. Refresh clears the tabs, maps each chosen label to a
 * numeric category code and starts one asynchronous request per label, carrying "code|label" as
 * user state. The shared reply handler counts replies down to drive the loading flag, joins a
 * two-part reply on RowId, and passes the rows to gridColumnGenerator, which picks the column
 * layout from the code and adds the tab. Export asks for the zip named after this instance's GUID,
 * then offers to save and open it. Dispose detaches and aborts every client this screen created
 * and releases its controls.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.Common;
using FenraTo.DayToDayProxy;
using Model;
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;

namespace FenraTo.DayToDay
{
	public partial class PersonalAd2404 : BaseControl, IBaseControl
	{
		/// <summary>
		/// Set only inside gridColumnGenerator, where it holds the SearchBox that builds a grid's
		/// columns, and reset to null right after.
		/// </summary>
		private SearchBox grdColumnGenerate = null;

		/// <summary>
		/// Every day-to-day client created by Refresh_Click, across all refreshes. Clients are
		/// added here but only removed in Dispose, which uses the list to detach the reply handler
		/// and abort each one.
		/// </summary>
		private List<DayToDayServiceClient> mClients = new List<DayToDayServiceClient>();

		/// <summary>
		/// The addon client from the latest export. Each export replaces it, so the download
		/// handler and Dispose only reach the most recent one.
		/// </summary>
		private AddonServiceClient _AddonProxy = null;

		/// <summary>
		/// Category code of the latest label that matched in Refresh_Click. A label that matches
		/// nothing leaves it unchanged, so that request reuses the code from the previous label, or
		/// from an earlier refresh, or the initial 0.
		/// </summary>
		private int tnAngleSelection = 0;

		/// <summary>
		/// The rows of the reply being handled. Each reply replaces it, so after several replies it
		/// holds only the rows of the last one processed.
		/// </summary>
		private List<QuasalixDataMigSC> lstDetails = null;

		/// <summary>
		/// Running tab counter. Each new tab takes its current value as Tag. Refresh does not reset
		/// it, so tags keep rising from one refresh to the next.
		/// </summary>
		private int lnCount = 0;

		/// <summary>
		/// Number of replies still expected. Refresh sets it from the selected item count, and each
		/// reply takes one off. The loading flag is cleared only when it reaches exactly zero.
		/// </summary>
		private int tempCount = 0;

		/// <summary>
		/// One GUID per screen instance. It is sent with every category request and also names the
		/// zip requested on export ("Quasalix_" + GUID + ".zip"), so an export asks for the name
		/// this instance used for its fetches.
		/// </summary>
		private string FileName = Guid.NewGuid().ToString();

		/// <summary>
		/// Returns the option combo as this screen's default focus target.
		/// </summary>
		public System.Windows.Controls.Control DefaultFocusableControl
		{
			get
			{
				return this.cboOptionType;
			}
		}

		/// <summary>
		/// Ties the base class's current action control to ActControl, routes its refresh, info and
		/// export actions to this screen, and fills the shortcut list.
		/// </summary>
		public PersonalAd2404()
		{
			// Must run first, because ActControl, cboOptionType and dxMyTab used by the later
			// steps are only assigned here.
			this.InitializeComponent();
			base._CurrActionControl = this.ActControl;
			this.ActionControl();
			this.ShortCutBind();
		}

		/// <summary>
		/// Each delegate returns bool. The three handlers below return true on every path,
		/// including the one where Refresh only shows a message.
		/// </summary>
		public void ActionControl()
		{
			this.ActControl.RefreshFunc = new Func<bool>(this.Refresh_Click);
			this.ActControl.InfoFunc = new Func<bool>(this.Info_Click);
			this.ActControl.ExportFunc = new Func<bool>(this.Export_Click);
		}

		/// <summary>
		/// Logs the export action through the addon service, then requests the zip asynchronously.
		/// The result is handled later in _AddonProxy_DownloadFileCompleted.
		/// </summary>
		private bool Export_Click()
		{
			// A new addon client is made on every click and stored in the field, replacing the
			// reference to any earlier one.
			this._AddonProxy = ServiceFactory.CreateAddonServiceClient();
			// The history record is sent first and its completion is not handled here. The
			// download below does not wait for it.
			this._AddonProxy.OptionHistoryAsync("Personal Addon I", "Quasalix Data Migration - Export Click", 2404, null);
			// The handler is attached before DownloadFileAsync starts, so its completion is not
			// missed. The handler removes itself, so a later click attaches it again to the new
			// client.
			this._AddonProxy.DownloadFileCompleted += new EventHandler<DownloadFileCompletedEventArgs>(this._AddonProxy_DownloadFileCompleted);
			this._AddonProxy.DownloadFileAsync("Quasalix_" + this.FileName + ".zip", null);
			return true;
		}

		/// <summary>
		/// Runs when the zip download finishes. After the error check it asks the user whether to
		/// save the file, writes the returned bytes to the chosen path, and can then open the saved
		/// zip.
		/// </summary>
		private void _AddonProxy_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
		{
			// Detaches from whatever client the field holds now, which is the one made by the
			// latest export.
			this._AddonProxy.DownloadFileCompleted -= new EventHandler<DownloadFileCompletedEventArgs>(this._AddonProxy_DownloadFileCompleted);
			// The loading flag is cleared before the error check, so it is off whether the
			// download failed or succeeded.
			base.IsLoading = false;
			// The prompt is offered only when ErrorHandle returns true for the completion's Error.
			if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
			{
				ConfirmationWindow confirmationWindow = new ConfirmationWindow("Would you Wish To Download the Dat file ?", "Confirmation Window");
				// The save steps run in WorkDone when the user answers, not during this handler.
				// The lambda captures e, so it still reads the downloaded result at that later
				// time.
				confirmationWindow.WorkDone += delegate(bool paraFlag)
				{
					// Nothing is saved if the user declines or if the reply carried no result.
					if (paraFlag && e.Result != null)
					{
						SaveFileDialog saveFileDialog = new SaveFileDialog();
						saveFileDialog.DefaultExt = "*.Zip";
						saveFileDialog.Filter = "All files (*.Zip)|*.Zip";
						string zipName = e.Result.ZipName;
						// The dialog suggests the file name the service returned in ZipName, not
						// the name that was requested.
						saveFileDialog.DefaultFileName = zipName;
						bool? flag = saveFileDialog.ShowDialog();
						// ShowDialog returns a nullable bool. Only an explicit true, meaning the
						// user confirmed a path, goes on to write.
						if (flag.GetValueOrDefault() && flag.HasValue)
						{
							// The whole ZipStream from the reply is written to the file the dialog
							// opens. Closing the BinaryWriter also closes that file stream.
							BinaryWriter binaryWriter = new BinaryWriter(saveFileDialog.OpenFile());
							binaryWriter.Write(e.Result.ZipStream);
							binaryWriter.Close();
							ErrorWindow.Result result = AppControls.MessageHelper.Show(" Dat File Downloaded Successfully ", "Export Completed", MsgBoxBtnType.Yes);
							// The saved zip is opened only when the message returns OK.
							if (result == ErrorWindow.Result.OK)
							{
								DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
							}
						}
					}
				};
				// Showing the window ends this handler. Everything after it happens in the
				// WorkDone delegate above.
				confirmationWindow.Show();
			}
		}

		/// <summary>
		/// Rebuilds the tabs: it checks that something is chosen, removes all current tabs, and
		/// fires one request per chosen label. Tabs come back later through
		/// mClient_getQuasalixDetailsCompleted.
		/// </summary>
		private bool Refresh_Click()
		{
			// A blank or whitespace-only combo text sends no request and leaves the current tabs
			// in place.
			if (string.IsNullOrWhiteSpace(this.cboOptionType.Text))
			{
				AppControls.MessageHelper.Show("Select at least one Option", "Error", this.cboOptionType);
			}
			else
			{
				// Count is read once because Items.Count shrinks as tabs are removed. Removing
				// index 0 that many times empties the tab control. For example, with 3 tabs, three
				// RemoveAt(0) calls leave 0.
				int count = this.dxMyTab.Items.Count;
				for (int i = 0; i < count; i++)
				{
					this.dxMyTab.Items.RemoveAt(0);
				}
				// The combo text lists the chosen labels separated by ';'. For example, "Bank;Dp"
				// gives "Bank" and "Dp", and each entry becomes one request.
				string[] array = this.cboOptionType.Text.Split(new char[]
				{
					';'
				});
				// The expected reply count comes from SelectedItems, not from the number of split
				// entries. The loading flag clears only when the two match and every reply
				// arrives.
				this.tempCount = this.cboOptionType.SelectedItems.Count;
				string[] array2 = array;
				for (int j = 0; j < array2.Length; j++)
				{
					string text = array2[j];
					// Labels are compared exactly, case and spaces included: Collateral (FD BGR)
					// is 1, Securities Collateral is 2, Withhold positions is 3, Bank is 4, Client
					// Registration is 5 and Dp is 6. These codes later choose the grid layout in
					// gridColumnGenerator.
					if (!(text == "Client Registration"))
					{
						if (!(text == "Bank"))
						{
							if (!(text == "Dp"))
							{
								if (!(text == "Collateral (FD BGR)"))
								{
									if (!(text == "Securities Collateral"))
									{
										if (text == "Withhold positions")
										{
											this.tnAngleSelection = 3;
										}
									}
									else
									{
										this.tnAngleSelection = 2;
									}
								}
								else
								{
									this.tnAngleSelection = 1;
								}
							}
							else
							{
								this.tnAngleSelection = 6;
							}
						}
						else
						{
							this.tnAngleSelection = 4;
						}
					}
					else
					{
						this.tnAngleSelection = 5;
					}
					// A new client and handler are made for each category, so each reply arrives
					// on its own and tabs are added in reply order, not selection order. Every
					// client is kept in mClients so Dispose can detach and abort it.
					base.IsLoading = true;
					DayToDayServiceClient client = ServiceFactory.CreateDayToDayClient();
					this.mClients.Add(client);
					client.getQuasalixDetailsCompleted += new EventHandler<getQuasalixDetailsCompletedEventArgs>(this.mClient_getQuasalixDetailsCompleted);
					// The user state is "code|label", for example "4|Bank". The reply handler
					// splits it back into the category code and the tab header.
					client.getQuasalixDetailsAsync(this.tnAngleSelection, this.FileName, this.tnAngleSelection + "|" + text);
				}
			}
			// Returns true whether or not requests were started.
			return true;
		}

		/// <summary>
		/// Shared handler for every category request. It updates the outstanding-reply count,
		/// decodes the reply into rows (merging two parts when present), and adds a tab when rows
		/// exist.
		/// </summary>
		private void mClient_getQuasalixDetailsCompleted(object sender, getQuasalixDetailsCompletedEventArgs e)
		{
			// Counted down before any error check, so failed replies still count toward clearing
			// the loading flag. With 3 selections, the flag stays on after the first two replies
			// and clears on the third.
			this.tempCount--;
			if (this.tempCount != 0)
			{
				base.IsLoading = true;
			}
			else
			{
				base.IsLoading = false;
			}
			// Reset first, so an error or a failed decode leaves an empty list behind instead of
			// the previous reply's rows.
			this.lstDetails = new List<QuasalixDataMigSC>();
			// This empty list is replaced by the out value when the reply decodes.
			List<ListContainer> list = new List<ListContainer>();
			// Rows are processed only when ErrorHandle accepts the reply's Error and the result
			// decodes into a list of ListContainer. Otherwise no tab is added for this reply.
			if (DeCompressor.ErrorHandle(e.Error, "Error", this.cboOptionType, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out list, true, "", ""))
			{
				List<QuasalixDataMigSC> list2 = new List<QuasalixDataMigSC>();
				List<QuasalixDataMigSC> list3 = new List<QuasalixDataMigSC>();
				// The first container is read without a count check, so a decoded reply must hold
				// at least one container.
				this.lstDetails = DeCompressor.Execute<List<QuasalixDataMigSC>>(list[0].ListItem, "");
				// A second container with data means the rows came in two parts that share RowId.
				// A reply with only one part is shown as decoded.
				if (list.Count > 1 && list[1].ListItem != null)
				{
					list3 = this.lstDetails;
					list2 = DeCompressor.Execute<List<QuasalixDataMigSC>>(list[1].ListItem, "");
					// Pairs every first-part row with every second-part row and keeps pairs with
					// equal RowId, which works as an inner join in first-part order. For example,
					// first part 1,2,3 and second part 3,2,3 give rows for 2, 3 and 3: row 1 is
					// dropped and row 3 appears twice. RowId itself is not among the copied
					// fields.
					this.lstDetails = (
						from a in list3.SelectMany((QuasalixDataMigSC x) => list2, (QuasalixDataMigSC x, QuasalixDataMigSC y) => new
						{
							a = x,
							b = y
						})
						where a.a.RowId == a.b.RowId
						select new QuasalixDataMigSC
						{
							// Fields from UDN_Application_No through Employer_Pincode come from
							// the first part (a.a). The rest, from SoltaRix_calls_SMS on, come from
							// the second part (a.b). The merged object is built field by field, so
							// a property added to QuasalixDataMigSC appears in the merged row only
							// if it is listed here.
							UDN_Application_No = a.a.UDN_Application_No,
							Lot_Batch_No = a.a.Lot_Batch_No,
							Form_Type = a.a.Form_Type,
							Receipt_Date = a.a.Receipt_Date,
							Reporting_Month = a.a.Reporting_Month,
							Reporting_Year = a.a.Reporting_Year,
							Introduced_By = a.a.Introduced_By,
							Intraducer_Name = a.a.Intraducer_Name,
							Interviewed_By = a.a.Interviewed_By,
							Location_City = a.a.Location_City,
							MIS_Branch_Code = a.a.MIS_Branch_Code,
							DSA_Code = a.a.DSA_Code,
							DSE_Code = a.a.DSE_Code,
							Cheque_No = a.a.Cheque_No,
							Cheque_Date = a.a.Cheque_Date,
							Amount_Rs = a.a.Amount_Rs,
							Bank_Code = a.a.Bank_Code,
							Bank_Branch_Code = a.a.Bank_Branch_Code,
							Client_ID = a.a.Client_ID,
							Exch_UCC_ID = a.a.Exch_UCC_ID,
							BP_Cust_ID = a.a.BP_Cust_ID,
							Category = a.a.Category,
							Template_Client = a.a.Template_Client,
							Client_Status = a.a.Client_Status,
							Title = a.a.Title,
							First_Name = a.a.First_Name,
							Middle_Name = a.a.Middle_Name,
							Last_Name = a.a.Last_Name,
							Full_Name = a.a.Full_Name,
							Gender = a.a.Gender,
							House_Bldg_Block = a.a.House_Bldg_Block,
							Street = a.a.Street,
							Locality = a.a.Locality,
							City = a.a.City,
							Pin_Code = a.a.Pin_Code,
							State = a.a.State,
							Country = a.a.Country,
							sameaspercorr = a.a.sameaspercorr,
							Correspondence_Address1 = a.a.Correspondence_Address1,
							Correspondence_Address2 = a.a.Correspondence_Address2,
							Correspondence_Address3 = a.a.Correspondence_Address3,
							CorrespondenceCity = a.a.CorrespondenceCity,
							CorrespondencePinCode = a.a.CorrespondencePinCode,
							CorrespondenceState = a.a.CorrespondenceState,
							CorrespondenceCountry = a.a.CorrespondenceCountry,
							ISD_Phone_No_1 = a.a.ISD_Phone_No_1,
							STD_Phone_No_1 = a.a.STD_Phone_No_1,
							Phone_No_1 = a.a.Phone_No_1,
							ISD_Phone_No_2 = a.a.ISD_Phone_No_2,
							STD_Phone_No_2 = a.a.STD_Phone_No_2,
							Phone_No_2 = a.a.Phone_No_2,
							Mobile_No = a.a.Mobile_No,
							Fax_No_1 = a.a.Fax_No_1,
							Fax_No_2 = a.a.Fax_No_2,
							Date_Of_Birth = a.a.Date_Of_Birth,
							Marital_Status = a.a.Marital_Status,
							Nationality = a.a.Nationality,
							Res_Status = a.a.Res_Status,
							Designation = a.a.Designation,
							Prior_Trading_Exp = a.a.Prior_Trading_Exp,
							Eq = a.a.Eq,
							Drv = a.a.Drv,
							Others = a.a.Others,
							Qualification = a.a.Qualification,
							Occupation = a.a.Occupation,
							Family_ID = a.a.Family_ID,
							Nature_Of_Business = a.a.Nature_Of_Business,
							Namesofpromotors = a.a.Namesofpromotors,
							ResidentialAddressofpromotors = a.a.ResidentialAddressofpromotors,
							Nature_of_whole_time_directors = a.a.Nature_of_whole_time_directors,
							ResidentialAddressdirectors = a.a.ResidentialAddressdirectors,
							Namesofpersonsauthorized = a.a.Namesofpersonsauthorized,
							ResidentialAddressauthorized = a.a.ResidentialAddressauthorized,
							Any_Action_Taken = a.a.Any_Action_Taken,
							Relationship_Manager = a.a.Relationship_Manager,
							Contact_Person_1_Name = a.a.Contact_Person_1_Name,
							Contact_Person_1_Designation = a.a.Contact_Person_1_Designation,
							Contact_Person_1_PAN = a.a.Contact_Person_1_PAN,
							Contact_Person_1_Address = a.a.Contact_Person_1_Address,
							Contact_Person_1_Contact_No = a.a.Contact_Person_1_Contact_No,
							Contact_Person_1_Email_ID = a.a.Contact_Person_1_Email_ID,
							Contact_Person_2_Name = a.a.Contact_Person_2_Name,
							Contact_Person_2_Designation = a.a.Contact_Person_2_Designation,
							Contact_Person_2_PAN = a.a.Contact_Person_2_PAN,
							Contact_Person_2_Address = a.a.Contact_Person_2_Address,
							Contact_Person_2_Contact_No = a.a.Contact_Person_2_Contact_No,
							Contact_Person_2_Email_ID = a.a.Contact_Person_2_Email_ID,
							Contact_Person_3_Name = a.a.Contact_Person_3_Name,
							Contact_Person_3_Designation = a.a.Contact_Person_3_Designation,
							Contact_Person_3_PAN = a.a.Contact_Person_3_PAN,
							Contact_Person_3_Address = a.a.Contact_Person_3_Address,
							Contact_Person_3_Contact_No = a.a.Contact_Person_3_Contact_No,
							Contact_Person_3_Email_ID = a.a.Contact_Person_3_Email_ID,
							Household_Start_Date = a.a.Household_Start_Date,
							Household_End_Date = a.a.Household_End_Date,
							Household_Gross_Income = a.a.Household_Gross_Income,
							Household_Net_Income = a.a.Household_Net_Income,
							Household_Tax_Paid = a.a.Household_Tax_Paid,
							Household_CYAdv_Tax = a.a.Household_CYAdv_Tax,
							Household_IT_Returns = a.a.Household_IT_Returns,
							Investment_Objectives = a.a.Investment_Objectives,
							Risk_Tolerance = a.a.Risk_Tolerance,
							Does_Investment_Objective = a.a.Does_Investment_Objective,
							Estimated_Total_Annual_Income = a.a.Estimated_Total_Annual_Income,
							Estimated_Liquid_Net_Worth = a.a.Estimated_Liquid_Net_Worth,
							Estimated_Total_Net_Worth = a.a.Estimated_Total_Net_Worth,
							Is_Equity_Option_Suitable = a.a.Is_Equity_Option_Suitable,
							Anticipated_Activity = a.a.Anticipated_Activity,
							Anticipated_Activity_Strategy = a.a.Anticipated_Activity_Strategy,
							Email_ID = a.a.Email_ID,
							CC_To = a.a.CC_To,
							BCC_To = a.a.BCC_To,
							Attn_Person = a.a.Attn_Person,
							Status = a.a.Status,
							Default_Flag = a.a.Default_Flag,
							NRI_Account_Type = a.a.NRI_Account_Type,
							Registration_Date = a.a.Registration_Date,
							In_Person_Verification = a.a.In_Person_Verification,
							Short_Code = a.a.Short_Code,
							NSE_Derv_CP_Code = a.a.NSE_Derv_CP_Code,
							Internet_Login_ID = a.a.Internet_Login_ID,
							Temp_Approve_Till_Dt = a.a.Temp_Approve_Till_Dt,
							RDA_Accepted_Date = a.a.RDA_Accepted_Date,
							Agreement_Date = a.a.Agreement_Date,
							Employer = a.a.Employer,
							Guardian = a.a.Guardian,
							Address_Proof = a.a.Address_Proof,
							ID_Proof = a.a.ID_Proof,
							Passport_Number = a.a.Passport_Number,
							Passport_Place_Of_Issue = a.a.Passport_Place_Of_Issue,
							Passport_Issue_Date = a.a.Passport_Issue_Date,
							Passport_Expiry_date = a.a.Passport_Expiry_date,
							Drv_License_Number = a.a.Drv_License_Number,
							Drv_License_Place_Of_Issue = a.a.Drv_License_Place_Of_Issue,
							Drv_License_Issue_Date = a.a.Drv_License_Issue_Date,
							Drv_License_Expiry_date = a.a.Drv_License_Expiry_date,
							Drv_License_Photo_verified = a.a.Drv_License_Photo_verified,
							Voter_ID_Number = a.a.Voter_ID_Number,
							Voter_ID_Place_Of_Issue = a.a.Voter_ID_Place_Of_Issue,
							Voter_ID_Issue_Date = a.a.Voter_ID_Issue_Date,
							Ration_Card_Number = a.a.Ration_Card_Number,
							Ration_Card_Place_Of_Issue = a.a.Ration_Card_Place_Of_Issue,
							Ration_Card_Issue_Date = a.a.Ration_Card_Issue_Date,
							SEBI_Registration_No = a.a.SEBI_Registration_No,
							SEBI_Place_Of_Issue = a.a.SEBI_Place_Of_Issue,
							SEBI_Issue_Date = a.a.SEBI_Issue_Date,
							SEBI_Authority = a.a.SEBI_Authority,
							FDI_Registration_No = a.a.FDI_Registration_No,
							FDI_Place_Of_Issue = a.a.FDI_Place_Of_Issue,
							FDI_Issue_Date = a.a.FDI_Issue_Date,
							FDI_Authority = a.a.FDI_Authority,
							PIS_Registration_No = a.a.PIS_Registration_No,
							PIS_Place_Of_Issue = a.a.PIS_Place_Of_Issue,
							PIS_Issue_Date = a.a.PIS_Issue_Date,
							PIS_Authority = a.a.PIS_Authority,
							Mother_Maiden_Name = a.a.Mother_Maiden_Name,
							Father_Husband_Name = a.a.Father_Husband_Name,
							PAN = a.a.PAN,
							Ward_Circle = a.a.Ward_Circle,
							PAN_Exempt_Flag = a.a.PAN_Exempt_Flag,
							Declaration_Obtained = a.a.Declaration_Obtained,
							MAPIN = a.a.MAPIN,
							STP_UCC_MAPIN = a.a.STP_UCC_MAPIN,
							Relative_Of_Director = a.a.Relative_Of_Director,
							Relation_with_Director = a.a.Relation_with_Director,
							Name_of_TM_Director = a.a.Name_of_TM_Director,
							Deals_Via_Other_TM = a.a.Deals_Via_Other_TM,
							TM_Code = a.a.TM_Code,
							Exch = a.a.Exch,
							TM_Name = a.a.TM_Name,
							Segment = a.a.Segment,
							Client_Code_at_other_TM = a.a.Client_Code_at_other_TM,
							UCC_Upload_Flag = a.a.UCC_Upload_Flag,
							STT_Chargeable = a.a.STT_Chargeable,
							FOS_Upload = a.a.FOS_Upload,
							Client_Group = a.a.Client_Group,
							Employee_Type = a.a.Employee_Type,
							Bank_Category = a.a.Bank_Category,
							Account_Type = a.a.Account_Type,
							Dispatch_Mode = a.a.Dispatch_Mode,
							Trade_Category = a.a.Trade_Category,
							Funds_Payout_Mode = a.a.Funds_Payout_Mode,
							Funds_Auto_Payout = a.a.Funds_Auto_Payout,
							Running_Amount = a.a.Running_Amount,
							Retain_Sec_Payout = a.a.Retain_Sec_Payout,
							Full_Funds_Payout = a.a.Full_Funds_Payout,
							HRT_Allowed_For = a.a.HRT_Allowed_For,
							Collateral_Scheme = a.a.Collateral_Scheme,
							MLB_Scheme = a.a.MLB_Scheme,
							Interest_Scheme = a.a.Interest_Scheme,
							MLB_Interest_Scheme = a.a.MLB_Interest_Scheme,
							Segments = a.a.Segments,
							Channels = a.a.Channels,
							Internet_Type = a.a.Internet_Type,
							Products_Applicable = a.a.Products_Applicable,
							SPOT_Max_Limit = a.a.SPOT_Max_Limit,
							MLB_Max_Limit = a.a.MLB_Max_Limit,
							E_Margin_Max_Limit = a.a.E_Margin_Max_Limit,
							SMS = a.a.SMS,
							Email = a.a.Email,
							Eq_Dealer_ID = a.a.Eq_Dealer_ID,
							Eq_Brokerage_Scheme = a.a.Eq_Brokerage_Scheme,
							Eq_Future_Brok_Scheme_Date = a.a.Eq_Future_Brok_Scheme_Date,
							Eq_Future_Brokerage_Scheme = a.a.Eq_Future_Brokerage_Scheme,
							Eq_Margin = a.a.Eq_Margin,
							Eq_Margin_Types = a.a.Eq_Margin_Types,
							Eq_Client_Adhoc_Sell = a.a.Eq_Client_Adhoc_Sell,
							Eq_Client_Adhoc_Buy = a.a.Eq_Client_Adhoc_Buy,
							Drv_Dealer_ID = a.a.Drv_Dealer_ID,
							Drv_Brokerage_Scheme = a.a.Drv_Brokerage_Scheme,
							Drv_Future_Brok_Scheme_Date = a.a.Drv_Future_Brok_Scheme_Date,
							Drv_Future_Brokerage_Scheme = a.a.Drv_Future_Brokerage_Scheme,
							Drv_Margin_Client_Adhoc = a.a.Drv_Margin_Client_Adhoc,
							Drv_Margin_Contract_Adhoc = a.a.Drv_Margin_Contract_Adhoc,
							Drv_Exposure_Margin = a.a.Drv_Exposure_Margin,
							Signature = a.a.Signature,
							Orn_Number = a.a.Orn_Number,
							Crn_Number = a.a.Crn_Number,
							MFSS_Dealer_Id = a.a.MFSS_Dealer_Id,
							Name_Over_Cheque = a.a.Name_Over_Cheque,
							KYC_Compliance = a.a.KYC_Compliance,
							Client_Dividend_Paymode = a.a.Client_Dividend_Paymode,
							Default_Holding_Mode = a.a.Default_Holding_Mode,
							Communication_Mode = a.a.Communication_Mode,
							Guardian_Pan = a.a.Guardian_Pan,
							Profile_Plan = a.a.Profile_Plan,
							Brokerage_Plan = a.a.Brokerage_Plan,
							Switch_Charge = a.a.Switch_Charge,
							FOS_Profile_ID = a.a.FOS_Profile_ID,
							UID_No = a.a.UID_No,
							Networth_Date = a.a.Networth_Date,
							Networth_Amount = a.a.Networth_Amount,
							PEP_or_Related_to_PEP = a.a.PEP_or_Related_to_PEP,
							Details_of_any_action = a.a.Details_of_any_action,
							Nomination_Required = a.a.Nomination_Required,
							Name_of_Nominee = a.a.Name_of_Nominee,
							PAN_of_Nominee = a.a.PAN_of_Nominee,
							DOB_of_Nominee = a.a.DOB_of_Nominee,
							Name_of_Gurdian = a.a.Name_of_Gurdian,
							Client_dealing_Sub_Broker = a.a.Client_dealing_Sub_Broker,
							Sub_Broker_Name = a.a.Sub_Broker_Name,
							SEBI_Registration_Number = a.a.SEBI_Registration_Number,
							Updation_Flag = a.a.Updation_Flag,
							Type_of_Facility = a.a.Type_of_Facility,
							Relationship = a.a.Relationship,
							Master_PAN = a.a.Master_PAN,
							Employed_With = a.a.Employed_With,
							Employer_Address1 = a.a.Employer_Address1,
							Employer_Address2 = a.a.Employer_Address2,
							Employer_Address3 = a.a.Employer_Address3,
							Employer_City = a.a.Employer_City,
							Employer_State = a.a.Employer_State,
							Employer_Country = a.a.Employer_Country,
							Employer_Pincode = a.a.Employer_Pincode,
							SoltaRix_calls_SMS = a.b.SoltaRix_calls_SMS,
							Mobile_ISD_No = a.b.Mobile_ISD_No,
							Fax_ISD_No = a.b.Fax_ISD_No,
							Fax_STD_No = a.b.Fax_STD_No,
							Reason = a.b.Reason,
							Related_Exposed_Person = a.b.Related_Exposed_Person,
							DefaultMailingAddressFlag = a.b.DefaultMailingAddressFlag,
							Permanent_Address1 = a.b.Permanent_Address1,
							Permanent_Address2 = a.b.Permanent_Address2,
							Permanent_Address3 = a.b.Permanent_Address3,
							PermanentCity = a.b.PermanentCity,
							PermanentPin_Code = a.b.PermanentPin_Code,
							PermanentState = a.b.PermanentState,
							PermanentCountry = a.b.PermanentCountry,
							Office_Address1 = a.b.Office_Address1,
							Office_Address2 = a.b.Office_Address2,
							Office_Address3 = a.b.Office_Address3,
							OfficeCity = a.b.OfficeCity,
							OfficePin_Code = a.b.OfficePin_Code,
							OfficeState = a.b.OfficeState,
							OfficeCountry = a.b.OfficeCountry,
							Place_Of_Incorporation = a.b.Place_Of_Incorporation,
							Date_Of_Commencement = a.b.Date_Of_Commencement,
							CIN_Flag = a.b.CIN_Flag,
							CIN_No = a.b.CIN_No,
							Correspondence_Address_Proof = a.b.Correspondence_Address_Proof,
							Karta_Address1 = a.b.Karta_Address1,
							Karta_Address2 = a.b.Karta_Address2,
							Karta_Address3 = a.b.Karta_Address3,
							KartaCity = a.b.KartaCity,
							KartaPin_Code = a.b.KartaPin_Code,
							KartaState = a.b.KartaState,
							KartaCountry = a.b.KartaCountry,
							PAN_Copy_Flag = a.b.PAN_Copy_Flag,
							InPersonVerificationProofDate = a.b.InPersonVerificationProofDate,
							CorrespondenceAddressProofDate = a.b.CorrespondenceAddressProofDate,
							PermanenAddresSProofDate = a.b.PermanenAddresSProofDate,
							PermanentForeignReferenceId = a.b.PermanentForeignReferenceId,
							NRIResidentialStatusProof = a.b.NRIResidentialStatusProof,
							Document_Submitted = a.b.Document_Submitted,
							PAN_of_Promoters_Others = a.b.PAN_of_Promoters_Others,
							RelationshipwithApplicant = a.b.RelationshipwithApplicant,
							Company_Status = a.b.Company_Status,
							Company_Status_Others = a.b.Company_Status_Others,
							Internal_Reference_Number = a.b.Internal_Reference_Number,
							Any_Other_Information = a.b.Any_Other_Information,
							Pan_Exempt_Category = a.b.Pan_Exempt_Category,
							Pan_Exempt_Proof = a.b.Pan_Exempt_Proof,
							Office_Phone_No = a.b.Office_Phone_No,
							Office_FAX_No = a.b.Office_FAX_No,
							Residence_Office_Phone_No = a.b.Residence_Office_Phone_No,
							Residence_Office_FAX_No = a.b.Residence_Office_FAX_No,
							Internal_Branch_id = a.b.Internal_Branch_id,
							Internal_dealer_Id = a.b.Internal_dealer_Id,
							Service_Executive_Agent = a.b.Service_Executive_Agent,
							Sharing_Brokerage = a.b.Sharing_Brokerage,
							Corporate_Tye = a.b.Corporate_Tye,
							Corporate_Person_1_Din_ = a.b.Corporate_Person_1_Din_,
							Corporate_Person_2_Din_ = a.b.Corporate_Person_2_Din_,
							Corporate_Person_3_Din_ = a.b.Corporate_Person_3_Din_,
							Pan_Exempt_Proof_Type = a.b.Pan_Exempt_Proof_Type,
							Pan_Exempt_Proof_Number = a.b.Pan_Exempt_Proof_Number,
							Pan_Exempt_Place_of_Proof = a.b.Pan_Exempt_Place_of_Proof,
							Pan_Exempt_Proof_Date = a.b.Pan_Exempt_Proof_Date,
							Report_Mode = a.b.Report_Mode,
							Report_charges = a.b.Report_charges,
							KYC_E_proof_type_fl = a.b.KYC_E_proof_type_fl
						}).ToList<QuasalixDataMigSC>();
				}
				// An empty or null result adds no tab, so a category with no rows just has no tab
				// in the result.
				if (this.lstDetails != null && this.lstDetails.Count > 0)
				{
					// Recovers the pair sent as user state, for example "5|Client Registration"
					// becomes code 5 and header "Client Registration".
					string[] array = e.UserState.ToString().Split(new char[]
					{
						'|'
					});
					// The code comes from the user state and not from tnAngleSelection, because
					// that field may have changed by the time this reply arrives.
					this.gridColumnGenerator(Convert.ToInt16(array[0]), array[1], this.lstDetails);
					// The tab control is shown once any reply produces a tab. Refresh_Click does
					// not hide it again when it clears the tabs.
					this.dxMyTab.Visibility = Visibility.Visible;
				}
			}
		}

		/// <summary>
		/// Shows the shortcut list that ShortCutBind filled in the constructor.
		/// </summary>
		private bool Info_Click()
		{
			base.ShowShortcutKeyInfo = true;
			return true;
		}

		/// <summary>
		/// Fills the shortcut help grid with the two shortcuts this screen offers, Refresh on Alt +
		/// R and Export on Alt + T. Each row gives the action name, its keys and a description in
		/// STr1, STr2 and STr3.
		/// </summary>
		private void ShortCutBind()
		{
			List<tbllds> list = new List<tbllds>();
			list.Add(new tbllds
			{
				STr1 = "Refresh",
				STr2 = "Alt + R",
				STr3 = "Refresh Data"
			});
			list.Add(new tbllds
			{
				STr1 = "Export",
				STr2 = "Alt + T",
				STr3 = "Export Data"
			});
			ShortcutKeyInfo.FillGrid(list, true);
			list = null;
		}

		/// <summary>
		/// Builds one grid tab. It chooses a column layout from tnAngleSel, lets a SearchBox
		/// generate the columns from that layout, binds lst, and appends the grid to dxMyTab under
		/// grName. Each call adds a new tab and none are reused.
		/// </summary>
		public void gridColumnGenerator(int tnAngleSel, string grName, List<QuasalixDataMigSC> lst)
		{
			string cFieldHeader = string.Empty;
			string text = string.Empty;
			string cNumeric = string.Empty;
			string cStringFieldList = string.Empty;
			string cNumericMask = string.Empty;
			string cColumnReadOnly = string.Empty;
			DevExpress.Xpf.Grid.GridControl gridControl = new DevExpress.Xpf.Grid.GridControl();
			// Spaces, hyphens and parentheses are stripped from the label to form the control
			// name. For example, "Collateral (FD BGR)" becomes "CollateralFDBGR" and "Client
			// Registration" becomes "ClientRegistration".
			gridControl.Name = grName.Replace(" ", "").Replace("-", "").Replace("(", "").Replace(")", "");
			// The view is created here so that each case below can cast it to EvraNex and set its
			// ReportCode.
			gridControl.View = new EvraNex();
			gridControl.Columns.Clear();
			// The negative left, right and bottom margins make the grid extend past the tab's
			// padding on those sides.
			gridControl.Margin = new Thickness(-10.0, 0.0, -10.0, -10.0);
			// Each layout is six parallel '|'-separated strings: headers, bound field names,
			// widths, and the C, Y and N flags for every column. The n-th entry of each string
			// describes the same column. A code outside 1 to 6 leaves all strings empty and sets
			// no ReportCode.
			switch (tnAngleSel)
			{
			// Code 1 has twelve columns bound to lower-case field names, mostly 80 to 90 wide.
			case 1:
				cFieldHeader = "Client Code|Exchange|Segment|Collat. Type|Receipt No.|Deposit Date|Principal Amount|Interest Rate|Interest Amount|Maturity Date|Maturity Amount|Issue Bank";
				cStringFieldList = "clientcode|exchange|segment|collateral_type|receipt_no|deposit_date|principal_amount|interest_rate|interest_amount|maturity_date|maturity_amount|ISSUEBANK";
				text = "80|80|70|70|80|80|90|70|90|80|90|80";
				cNumeric = "C|C|C|C|C|C|C|C|C|C|C|C";
				cColumnReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
				cNumericMask = "N|N|N|N|N|N|N|N|N|N|N|N";
				((EvraNex)gridControl.View).ReportCode = "768";
				break;
			// Codes 2 and 3 share one six-column layout and one ReportCode, so Securities
			// Collateral and Withhold positions tabs look the same.
			case 2:
			case 3:
				cFieldHeader = "Client Code|Exchange|Segment|Symbol|Quantity|cSeries";
				cStringFieldList = "clientcode|exchange|segment|cSymbol|nQuantity|cSeries";
				text = "80|80|70|70|80|80";
				cNumeric = "C|C|C|C|C|C";
				cColumnReadOnly = "Y|Y|Y|Y|Y|Y";
				cNumericMask = "N|N|N|N|N|N";
				((EvraNex)gridControl.View).ReportCode = "769";
				break;
			// Code 4 uses the same names for headers and fields, covering an application number
			// plus five numbered groups of bank account columns.
			case 4:
				cFieldHeader = "capplicationnumber|NRI_Settlement_Type_1|Bank_Code_1|Branch_Code_1|Account_No_1|Type|Account_Co|Open_Date_1|Close_Date_1|Customer_Id_1|Bankers_Cert_Flag_1|cActive_1|Status_1|DP_Name_1|Default_Flag_1|NRI_Settlement_Type_2|Bank_Code_2|Branch_Code_2|Account_No_2|Type_2|Account_Code_2|Open_Date_2|Close_Date_2|Customer_Id_2|Bankers_Cert_Flag_2|Status_2|DP_Name_2|Default_Flag_2|NRI_Settlement_Type_3|Bank_Code_3|Branch_Code_3|Account_No_3|Type_3|Account_Code_3|Open_Date_3|Close_Date_3|Customer_Id_3|Bankers_Cert_Flag_3|Status_3|DP_Name_3|Default_Flag_3|NRI_Settlement_Type_4|Bank_Code_4|Branch_Code_4|Account_No_4|Type_4|Account_Code_4|Open_Date_4|Close_Date_4|Customer_Id_4|Bankers_Cert_Flag_4|Status_4|DP_Name_4|Default_Flag_4|NRI_Settlement_Type_5|Bank_Code_5|Branch_Code_5|Account_No_5|Type_5|Account_Code_5|Open_Date_5|Close_Date_5|Customer_Id_5|Bankers_Cert_Flag_5|Status_5|DP_Name_5|Default_Flag_5";
				cStringFieldList = "capplicationnumber|NRI_Settlement_Type_1|Bank_Code_1|Branch_Code_1|Account_No_1|Type|Account_Co|Open_Date_1|Close_Date_1|Customer_Id_1|Bankers_Cert_Flag_1|cActive_1|Status_1|DP_Name_1|Default_Flag_1|NRI_Settlement_Type_2|Bank_Code_2|Branch_Code_2|Account_No_2|Type_2|Account_Code_2|Open_Date_2|Close_Date_2|Customer_Id_2|Bankers_Cert_Flag_2|Status_2|DP_Name_2|Default_Flag_2|NRI_Settlement_Type_3|Bank_Code_3|Branch_Code_3|Account_No_3|Type_3|Account_Code_3|Open_Date_3|Close_Date_3|Customer_Id_3|Bankers_Cert_Flag_3|Status_3|DP_Name_3|Default_Flag_3|NRI_Settlement_Type_4|Bank_Code_4|Branch_Code_4|Account_No_4|Type_4|Account_Code_4|Open_Date_4|Close_Date_4|Customer_Id_4|Bankers_Cert_Flag_4|Status_4|DP_Name_4|Default_Flag_4|NRI_Settlement_Type_5|Bank_Code_5|Branch_Code_5|Account_No_5|Type_5|Account_Code_5|Open_Date_5|Close_Date_5|Customer_Id_5|Bankers_Cert_Flag_5|Status_5|DP_Name_5|Default_Flag_5";
				text = "80|80|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|";
				cNumeric = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
				cColumnReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
				cNumericMask = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				((EvraNex)gridControl.View).ReportCode = "752";
				break;
			// Code 5 uses the QuasalixDataMigSC property names as both headers and bound fields,
			// all 70 wide. It is the layout for the merged two-part rows built in the reply
			// handler.
			case 5:
				cFieldHeader = "UDN_Application_No|Lot_Batch_No|Form_Type|Receipt_Date|Reporting_Month|Reporting_Year|Introduced_By|Intraducer_Name|Interviewed_By|Location_City|MIS_Branch_Code|DSA_Code|DSE_Code|Cheque_No|Cheque_Date|Amount_Rs|Bank_Code|Bank_Branch_Code|Client_ID|Exch_UCC_ID|BP_Cust_ID|Category|Template_Client|Client_Status|Title|First_Name|Middle_Name|Last_Name|Full_Name|Gender|House_Bldg_Block|Street|Locality|City|Pin_Code|State|Country|naddressflag|Correspondence_Address1|Correspondence_Address2|Correspondence_Address3|CorrespondenceCity|CorrespondencePinCode|CorrespondenceState|CorrespondenceCountry|ISD_Phone_No_1|STD_Phone_No_1|Phone_No_1|ISD_Phone_No_2|STD_Phone_No_2|Phone_No_2|Mobile_No|Fax_No_1|Fax_No_2|Date_Of_Birth|Marital_Status|Nationality|Res_Status|Designation|Prior_Trading_Exp|Eq|Drv|Others|Qualification|Occupation|Family_ID|Nature_Of_Business|Namesofpromotors|ResidentialAddressofpromotors|Nature_of_whole_time_directors|ResidentialAddressdirectors|Namesofpersonsauthorized|ResidentialAddressauthorized|Any_Action_Taken|Relationship_Manager|Contact_Person_1_Name|Contact_Person_1_Designation|Contact_Person_1_PAN|Contact_Person_1_Address|Contact_Person_1_Contact_No|Contact_Person_1_Email_ID|Contact_Person_2_Name|Contact_Person_2_Designation|Contact_Person_2_PAN|Contact_Person_2_Address|Contact_Person_2_Contact_No|Contact_Person_2_Email_ID|Contact_Person_3_Name|Contact_Person_3_Designation|Contact_Person_3_PAN|Contact_Person_3_Address|Contact_Person_3_Contact_No|Contact_Person_3_Email_ID|Household_Start_Date|Household_End_Date|Household_Gross_Income|Household_Net_Income|Household_Tax_Paid|Household_CYAdv_Tax|Household_IT_Returns|Investment_Objectives|Risk_Tolerance|Does_Investment_Objective|Estimated_Total_Annual_Income|Estimated_Liquid_Net_Worth|Estimated_Total_Net_Worth|Is_Equity_Option_Suitable|Anticipated_Activity|Anticipated_Activity_Strategy|Email_ID|CC_To|BCC_To|Attn_Person|Status|Default_Flag|NRI_Account_Type|Registration_Date|In_Person_Verification|Short_Code|NSE_Derv_CP_Code|Internet_Login_ID|Temp_Approve_Till_Dt|RDA_Accepted_Date|Agreement_Date|Employer|Guardian|Address_Proof|ID_Proof|Passport_Number|Passport_Place_Of_Issue|Passport_Issue_Date|Passport_Expiry_date|Drv_License_Number|Drv_License_Place_Of_Issue|Drv_License_Issue_Date|Drv_License_Expiry_date|Drv_License_Photo_verified|Voter_ID_Number|Voter_ID_Place_Of_Issue|Voter_ID_Issue_Date|Ration_Card_Number|Ration_Card_Place_Of_Issue|Ration_Card_Issue_Date|SEBI_Registration_No|SEBI_Place_Of_Issue|SEBI_Issue_Date|SEBI_Authority|FDI_Registration_No|FDI_Place_Of_Issue|FDI_Issue_Date|FDI_Authority|PIS_Registration_No|PIS_Place_Of_Issue|PIS_Issue_Date|PIS_Authority|Mother_Maiden_Name|Father_Husband_Name|PAN|Ward_Circle|PAN_Exempt_Flag|Declaration_Obtained|MAPIN|STP_UCC_MAPIN|Relative_Of_Director|Relation_with_Director|Name_of_TM_Director|Deals_Via_Other_TM|TM_Code|Exch|TM_Name|Segment|Client_Code_at_other_TM|UCC_Upload_Flag|STT_Chargeable|FOS_Upload|Client_Group|Employee_Type|Bank_Category|Account_Type|Dispatch_Mode|Trade_Category|Funds_Payout_Mode|Funds_Auto_Payout|Running_Amount|Retain_Sec_Payout|Full_Funds_Payout|HRT_Allowed_For|Collateral_Scheme|MLB_Scheme|Interest_Scheme|MLB_Interest_Scheme|Segments|Channels|Internet_Type|Products_Applicable|SPOT_Max_Limit|MLB_Max_Limit|E_Margin_Max_Limit|SMS|Email|Eq_Dealer_ID|Eq_Brokerage_Scheme|Eq_Future_Brok_Scheme_Date|Eq_Future_Brokerage_Scheme|Eq_Margin|Eq_Margin_Types|Eq_Client_Adhoc_Sell|Eq_Client_Adhoc_Buy|Drv_Dealer_ID|Drv_Brokerage_Scheme|Drv_Future_Brok_Scheme_Date|Drv_Future_Brokerage_Scheme|Drv_Margin_Client_Adhoc|Drv_Margin_Contract_Adhoc|Drv_Exposure_Margin|Signature|Orn_Number|Crn_Number|MFSS_Dealer_Id|Name_Over_Cheque|KYC_Compliance|Client_Dividend_Paymode|Default_Holding_Mode|Communication_Mode|Guardian_Pan|Profile_Plan|Brokerage_Plan|Switch_Charge|FOS_Profile_ID|UID_No|Networth_Date|Networth_Amount|PEP_or_Related_to_PEP|Details_of_any_action|Nomination_Required|Name_of_Nominee|PAN_of_Nominee|DOB_of_Nominee|Name_of_Gurdian|Client_dealing_Sub_Broker|Sub_Broker_Name|SEBI_Registration_Number|Updation_Flag|Type_of_Facility|Relationship|Master_PAN|Employed_With|Employer_Address1|Employer_Address2|Employer_Address3|Employer_City|Employer_State|Employer_Country|Employer_Pincode|SoltaRix_calls_SMS|Mobile_ISD_No|Fax_ISD_No|Fax_STD_No|Reason|Related_Exposed_Person|DefaultMailingAddressFlag|Permanent_Address1|Permanent_Address2|Permanent_Address3|PermanentCity|PermanentPin_Code|PermanentState|PermanentCountry|Office_Address1|Office_Address2|Office_Address3|OfficeCity|OfficePin_Code|OfficeState|OfficeCountry|Place_Of_Incorporation|Date_Of_Commencement|CIN_Flag|CIN_No|Correspondence_Address_Proof|Karta_Address1|Karta_Address2|Karta_Address3|KartaCity|KartaPin_Code|KartaState|KartaCountry|PAN_Copy_Flag|InPersonVerificationProofDate|CorrespondenceAddressProofDate|PermanenAddresSProofDate|PermanentForeignReferenceId|NRIResidentialStatusProof|Document_Submitted|PAN_of_Promoters_Others|RelationshipwithApplicant|Company_Status|Company_Status_Others|Internal_Reference_Number|Any_Other_Information|Pan_Exempt_Category|Pan_Exempt_Proof|Office_Phone_No|Office_FAX_No|Residence_Office_Phone_No|Residence_Office_FAX_No|Internal_Branch_id|Relationship_Manager|Internal_dealer_Id|Service_Executive_Agent|Sharing_Brokerage|Corporate_Tye|Corporate_Person_1_Din_|Corporate_Person_2_Din_|Corporate_Person_3_Din_|Pan_Exempt_Proof_Type|Pan_Exempt_Proof_Number|Pan_Exempt_Place_of_Proof|Pan_Exempt_Proof_Date|Report_Mode|Report_charges|KYC_E_proof_type_fl";
				cStringFieldList = "UDN_Application_No|Lot_Batch_No|Form_Type|Receipt_Date|Reporting_Month|Reporting_Year|Introduced_By|Intraducer_Name|Interviewed_By|Location_City|MIS_Branch_Code|DSA_Code|DSE_Code|Cheque_No|Cheque_Date|Amount_Rs|Bank_Code|Bank_Branch_Code|Client_ID|Exch_UCC_ID|BP_Cust_ID|Category|Template_Client|Client_Status|Title|First_Name|Middle_Name|Last_Name|Full_Name|Gender|House_Bldg_Block|Street|Locality|City|Pin_Code|State|Country|naddressflag|Correspondence_Address1|Correspondence_Address2|Correspondence_Address3|CorrespondenceCity|CorrespondencePinCode|CorrespondenceState|CorrespondenceCountry|ISD_Phone_No_1|STD_Phone_No_1|Phone_No_1|ISD_Phone_No_2|STD_Phone_No_2|Phone_No_2|Mobile_No|Fax_No_1|Fax_No_2|Date_Of_Birth|Marital_Status|Nationality|Res_Status|Designation|Prior_Trading_Exp|Eq|Drv|Others|Qualification|Occupation|Family_ID|Nature_Of_Business|Namesofpromotors|ResidentialAddressofpromotors|Nature_of_whole_time_directors|ResidentialAddressdirectors|Namesofpersonsauthorized|ResidentialAddressauthorized|Any_Action_Taken|Relationship_Manager|Contact_Person_1_Name|Contact_Person_1_Designation|Contact_Person_1_PAN|Contact_Person_1_Address|Contact_Person_1_Contact_No|Contact_Person_1_Email_ID|Contact_Person_2_Name|Contact_Person_2_Designation|Contact_Person_2_PAN|Contact_Person_2_Address|Contact_Person_2_Contact_No|Contact_Person_2_Email_ID|Contact_Person_3_Name|Contact_Person_3_Designation|Contact_Person_3_PAN|Contact_Person_3_Address|Contact_Person_3_Contact_No|Contact_Person_3_Email_ID|Household_Start_Date|Household_End_Date|Household_Gross_Income|Household_Net_Income|Household_Tax_Paid|Household_CYAdv_Tax|Household_IT_Returns|Investment_Objectives|Risk_Tolerance|Does_Investment_Objective|Estimated_Total_Annual_Income|Estimated_Liquid_Net_Worth|Estimated_Total_Net_Worth|Is_Equity_Option_Suitable|Anticipated_Activity|Anticipated_Activity_Strategy|Email_ID|CC_To|BCC_To|Attn_Person|Status|Default_Flag|NRI_Account_Type|Registration_Date|In_Person_Verification|Short_Code|NSE_Derv_CP_Code|Internet_Login_ID|Temp_Approve_Till_Dt|RDA_Accepted_Date|Agreement_Date|Employer|Guardian|Address_Proof|ID_Proof|Passport_Number|Passport_Place_Of_Issue|Passport_Issue_Date|Passport_Expiry_date|Drv_License_Number|Drv_License_Place_Of_Issue|Drv_License_Issue_Date|Drv_License_Expiry_date|Drv_License_Photo_verified|Voter_ID_Number|Voter_ID_Place_Of_Issue|Voter_ID_Issue_Date|Ration_Card_Number|Ration_Card_Place_Of_Issue|Ration_Card_Issue_Date|SEBI_Registration_No|SEBI_Place_Of_Issue|SEBI_Issue_Date|SEBI_Authority|FDI_Registration_No|FDI_Place_Of_Issue|FDI_Issue_Date|FDI_Authority|PIS_Registration_No|PIS_Place_Of_Issue|PIS_Issue_Date|PIS_Authority|Mother_Maiden_Name|Father_Husband_Name|PAN|Ward_Circle|PAN_Exempt_Flag|Declaration_Obtained|MAPIN|STP_UCC_MAPIN|Relative_Of_Director|Relation_with_Director|Name_of_TM_Director|Deals_Via_Other_TM|TM_Code|Exch|TM_Name|Segment|Client_Code_at_other_TM|UCC_Upload_Flag|STT_Chargeable|FOS_Upload|Client_Group|Employee_Type|Bank_Category|Account_Type|Dispatch_Mode|Trade_Category|Funds_Payout_Mode|Funds_Auto_Payout|Running_Amount|Retain_Sec_Payout|Full_Funds_Payout|HRT_Allowed_For|Collateral_Scheme|MLB_Scheme|Interest_Scheme|MLB_Interest_Scheme|Segments|Channels|Internet_Type|Products_Applicable|SPOT_Max_Limit|MLB_Max_Limit|E_Margin_Max_Limit|SMS|Email|Eq_Dealer_ID|Eq_Brokerage_Scheme|Eq_Future_Brok_Scheme_Date|Eq_Future_Brokerage_Scheme|Eq_Margin|Eq_Margin_Types|Eq_Client_Adhoc_Sell|Eq_Client_Adhoc_Buy|Drv_Dealer_ID|Drv_Brokerage_Scheme|Drv_Future_Brok_Scheme_Date|Drv_Future_Brokerage_Scheme|Drv_Margin_Client_Adhoc|Drv_Margin_Contract_Adhoc|Drv_Exposure_Margin|Signature|Orn_Number|Crn_Number|MFSS_Dealer_Id|Name_Over_Cheque|KYC_Compliance|Client_Dividend_Paymode|Default_Holding_Mode|Communication_Mode|Guardian_Pan|Profile_Plan|Brokerage_Plan|Switch_Charge|FOS_Profile_ID|UID_No|Networth_Date|Networth_Amount|PEP_or_Related_to_PEP|Details_of_any_action|Nomination_Required|Name_of_Nominee|PAN_of_Nominee|DOB_of_Nominee|Name_of_Gurdian|Client_dealing_Sub_Broker|Sub_Broker_Name|SEBI_Registration_Number|Updation_Flag|Type_of_Facility|Relationship|Master_PAN|Employed_With|Employer_Address1|Employer_Address2|Employer_Address3|Employer_City|Employer_State|Employer_Country|Employer_Pincode|SoltaRix_calls_SMS|Mobile_ISD_No|Fax_ISD_No|Fax_STD_No|Reason|Related_Exposed_Person|DefaultMailingAddressFlag|Permanent_Address1|Permanent_Address2|Permanent_Address3|PermanentCity|PermanentPin_Code|PermanentState|PermanentCountry|Office_Address1|Office_Address2|Office_Address3|OfficeCity|OfficePin_Code|OfficeState|OfficeCountry|Place_Of_Incorporation|Date_Of_Commencement|CIN_Flag|CIN_No|Correspondence_Address_Proof|Karta_Address1|Karta_Address2|Karta_Address3|KartaCity|KartaPin_Code|KartaState|KartaCountry|PAN_Copy_Flag|InPersonVerificationProofDate|CorrespondenceAddressProofDate|PermanenAddresSProofDate|PermanentForeignReferenceId|NRIResidentialStatusProof|Document_Submitted|PAN_of_Promoters_Others|RelationshipwithApplicant|Company_Status|Company_Status_Others|Internal_Reference_Number|Any_Other_Information|Pan_Exempt_Category|Pan_Exempt_Proof|Office_Phone_No|Office_FAX_No|Residence_Office_Phone_No|Residence_Office_FAX_No|Internal_Branch_id|Relationship_Manager|Internal_dealer_Id|Service_Executive_Agent|Sharing_Brokerage|Corporate_Tye|Corporate_Person_1_Din_|Corporate_Person_2_Din_|Corporate_Person_3_Din_|Pan_Exempt_Proof_Type|Pan_Exempt_Proof_Number|Pan_Exempt_Place_of_Proof|Pan_Exempt_Proof_Date|Report_Mode|Report_charges|KYC_E_proof_type_fl";
				text = "70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70";
				cNumeric = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
				cColumnReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
				cNumericMask = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				((EvraNex)gridControl.View).ReportCode = "753";
				break;
			// Code 6 also uses field names as headers, covering an application number and holder
			// details plus five numbered groups of depository columns.
			case 6:
				cFieldHeader = "capplicationnumber|NRI_Settlement_Type_1|Depository_1|Depository_Participant_1|DPAccountNo_1|Customer_Id_1|Status_1|Third_Party_Payin_1|DefaultFlag1|Orn_Number|Crn_Number|Single_oint_Hold|Client_Type|second_Holder_Name|third_Holder_Name|Nominee_Name|Nominees_Relation|second_Holders_PAN|third_Holders_PAN|Kyc_Compliance_2nd_Holder|Kyc_Compliance_3rd_Holder|NRI_Settlement_Type_2|Depository2|DepositoryParticipant2|DPAccountNo2|CustomerId2|Status2|ThirdPartyPayin2|DefaultFlag2|NRISettlementType3|Depository3|DepositoryParticipant3|DPAccountNo3|CustomerId3|Status3|ThirdPartyPayin|DefaultFlag3|NRISettlementType4|Depository4|DepositoryParticipant4|DPAccountNo4|CustomerId4|Status4|ThirdPartyPayin4|DefaultFlag4|NRISettlementType5|Depository5|DepositoryParticipant5|DPAccountNo5|CustomerId5|Status5|ThirdPartyPayin5|DefaultFlag5";
				cStringFieldList = "capplicationnumber|NRI_Settlement_Type_1|Depository_1|Depository_Participant_1|DPAccountNo_1|Customer_Id_1|Status_1|Third_Party_Payin_1|DefaultFlag1|Orn_Number|Crn_Number|Single_oint_Hold|Client_Type|second_Holder_Name|third_Holder_Name|Nominee_Name|Nominees_Relation|second_Holders_PAN|third_Holders_PAN|Kyc_Compliance_2nd_Holder|Kyc_Compliance_3rd_Holder|NRI_Settlement_Type_2|Depository2|DepositoryParticipant2|DPAccountNo2|CustomerId2|Status2|ThirdPartyPayin2|DefaultFlag2|NRISettlementType3|Depository3|DepositoryParticipant3|DPAccountNo3|CustomerId3|Status3|ThirdPartyPayin|DefaultFlag3|NRISettlementType4|Depository4|DepositoryParticipant4|DPAccountNo4|CustomerId4|Status4|ThirdPartyPayin4|DefaultFlag4|NRISettlementType5|Depository5|DepositoryParticipant5|DPAccountNo5|CustomerId5|Status5|ThirdPartyPayin5|DefaultFlag5";
				text = "80|80|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70|70";
				cNumeric = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
				cColumnReadOnly = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
				cNumericMask = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
				((EvraNex)gridControl.View).ReportCode = "754";
				break;
			}
			// The using block disposes the SearchBox as soon as the columns are generated. The
			// field is set to null again at the end of this method.
			using (this.grdColumnGenerate = new SearchBox())
			{
				// Builds the columns on gridControl from the six layout strings chosen above, so
				// each string's entries must stay in step with the others.
				this.grdColumnGenerate.Generate(cFieldHeader, cStringFieldList, cColumnReadOnly, text, cNumeric, cNumericMask, gridControl, "", false, "", "");
			}
			// Rows are bound after the columns exist, so the generated columns pick up their bound
			// fields.
			gridControl.ItemsSource = lst;
			DevExpress.Xpf.Core.DXTabItem dXTabItem = new DevExpress.Xpf.Core.DXTabItem();
			int num;
			// Post-increment: the tab gets the counter's old value. The first tab ever added is
			// tagged 0, the next 1, and so on.
			this.lnCount = (num = this.lnCount) + 1;
			dXTabItem.Tag = num;
			// A horizontal LayoutControl wraps the grid and becomes the tab's content.
			DevExpress.Xpf.LayoutControl.LayoutControl layoutControl = new DevExpress.Xpf.LayoutControl.LayoutControl();
			layoutControl.Orientation = System.Windows.Controls.Orientation.Horizontal;
			layoutControl.Children.Add(gridControl);
			dXTabItem.Content = layoutControl;
			dXTabItem.Header = grName;
			// Tabs are added in the order replies arrive, so several categories can appear in a
			// different order than they were selected.
			this.dxMyTab.Items.Add(dXTabItem);
			// The layout strings can be very long, and their references are cleared once the grid
			// is built.
			cFieldHeader = null;
			text = null;
			cNumeric = null;
			cStringFieldList = null;
			cNumericMask = null;
			cColumnReadOnly = null;
			this.grdColumnGenerate = null;
		}

		/// <summary>
		/// Fixed screen title.
		/// </summary>
		public string GetTitle()
		{
			return "Quasalix Data Migration";
		}

		/// <summary>
		/// Detaches and aborts every service client this screen created, then clears the tabs and
		/// drops its references to its fields, controls and content. Nothing on the screen is
		/// usable after this runs.
		/// </summary>
		public void Dispose()
		{
			// Only the latest addon client is held, so only that one is detached and aborted here.
			if (this._AddonProxy != null)
			{
				// Handlers are removed before Abort so that neither reply handler is still
				// subscribed when the controls below are set to null.
				this._AddonProxy.DownloadFileCompleted -= new EventHandler<DownloadFileCompletedEventArgs>(this._AddonProxy_DownloadFileCompleted);
				this._AddonProxy.Abort();
				this._AddonProxy = null;
			}
			// Covers every client from every refresh, because Refresh_Click never removes any from
			// mClients.
			foreach (DayToDayServiceClient client in this.mClients)
			{
				client.getQuasalixDetailsCompleted -= new EventHandler<getQuasalixDetailsCompletedEventArgs>(this.mClient_getQuasalixDetailsCompleted);
				client.Abort();
			}
			// Emptied after the loop so that clients aborted here are not kept alive by this list.
			this.mClients.Clear();
			this.grdColumnGenerate = null;
			this.FileName = null;
			this.lstDetails = null;
			// From here on the named controls are set to null, so any later call into this screen
			// that touches them would hit a null reference.
			this.ActControl = null;
			this.cboOptionType.ItemsSource = null;
			this.cboOptionType = null;
			// Tabs are cleared before the reference is dropped, so the grids and their bound row
			// lists are detached from the tab control.
			this.dxMyTab.Items.Clear();
			this.dxMyTab = null;
			this.MainLayout.DataContext = null;
			this.MainLayout = null;
			// Clearing the base DataContext and Content detaches the whole visual tree from this
			// control.
			base.DataContext = null;
			base.Content = null;
		}
	}
}
