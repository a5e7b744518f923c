/*
 * Builds the report screen's control tree in code and handles two service replies that fill its
 * grids and product list. InitializeComponent creates the selection controls, the tabbed option
 * grids and the result grids, attaches their handlers and sets the tree as Content, so it has to
 * run before any handler touches these fields. The category lookup reply picks a target grid and a
 * slot of mlist from tcoptionname. During a file import it also counts down
 * lnPoaNonpoaclinetcount, gathering rows in _listfinalPoaNonpoa across replies. The trial balance
 * reply fills cbcProduct, unless mClient1 has been cleared.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenraTo.MainReport
{
	public partial class MTFStockMovement : BaseControl, IBaseControl
	{
        /// <summary>
        /// Root of the tree that InitializeComponent builds and assigns to Content; it and every
        /// field below stay null until that method runs.
        /// </summary>
        internal LayoutControl LayoutRoot;
        internal LayoutGroup lytGrpMain;
        internal LayoutGroup grpSelection;
        internal LayoutItem lblFirm;
        internal ComboBoxEdit ccboFirm;
        internal LayoutGroup lyPoatoNonPoa;
        internal LayoutGroup lgFundedstock;
        internal CheckEdit chkPoatoNonpoa;
        internal LayoutItem lblFile;
        internal TextEdit txtFileName;
        internal Button btnPath;
        internal LayoutItem lbldtStart;
        internal DateEdit dtStart;
        internal LayoutItem lyttimer;
        internal SpinEdit spintimer;
        internal LayoutItem lycrocine1;
        internal MyCrocine txtcashlast;
        internal LayoutItem lycrocine2;
        internal MyCrocine txtfolast;
        internal LayoutItem lbldtEnd;
        internal DateEdit dtEnd;
        internal LayoutGroup lyapdates;
        internal LayoutItem lblapstartdt;
        internal DateEdit dtAPStart;
        internal LayoutItem lblApdtEnd;
        internal DateEdit dtAPEnd;
        internal LayoutItem lyaccopeninstdt;
        internal DateEdit dtStartCreationDate;
        internal LayoutItem lyaccopenedt;
        internal DateEdit dtEndCreationDate;
        internal LayoutItem lblSelectionCriteria;
        internal ComboBoxEdit ccboCriteria;
        internal LayoutItem lysegment;
        internal ComboBoxEdit CboSegment;
        internal LayoutItem lblExchangeBooktype;
        internal MyLookUp cboExchangeBooktype;
        internal LayoutItem liccode;
        internal TextEdit ctxtClientCode;
        internal LayoutItem liccodebtn;
        internal MyButtonEdit btnSearch;
        internal LayoutGroup lggst;
        /// <summary>
        /// The three search edits share the single SearchClicked handler
        /// ctxtFromClient_SearchClicked, so that handler receives all of them as sender.
        /// </summary>
        internal MySearchEdit ctxtGCST;
        internal MySearchEdit ctxtSGST;
        internal MySearchEdit ctxtIGST;
        internal LayoutItem lytClientName;
        internal TextEdit txtClName;
        internal LayoutItem LayActiveClientsOnly;
        internal CheckEdit chkActiveClientParticipant;
        internal LayoutItem lypledgeeid;
        internal LookUpEdit lePledgeedpid;
        internal LayoutItem lytDpCode;
        internal TextEdit txtdpcode;
        internal LayoutItem lyversion;
        internal ComboBoxEdit ccboVersionControl;
        internal LayoutItem lyExch;
        internal ComboBoxEdit cboExchange;
        internal LayoutItem lypledgecontrol;
        internal ComboBoxEdit cbopledge;
        internal LayoutGroup lyentireclients;
        internal LayoutGroup layUnderlyingSelection;
        internal LayoutItem layoutItem12;
        internal LayoutItem layoutItem13;
        internal RadioButton chkRange;
        internal LayoutItem layoutItem14;
        internal RadioButton chkUDS;
        internal LayoutItem layoutItem18;
        internal ButtonEdit ctxtUdsSel;
        /// <summary>
        /// UdsSearchBtn and btnInfSearch both raise ButtonInfo_Click, while btnInfSearch1 on
        /// butNameTo raises ButtonInfo_Click_1.
        /// </summary>
        internal ButtonInfo UdsSearchBtn;
        internal LayoutItem layoutItem15;
        internal ButtonEdit butNameFrom;
        internal ButtonInfo btnInfSearch;
        internal LayoutItem layoutItem16;
        internal ButtonEdit butNameTo;
        internal ButtonInfo btnInfSearch1;
        internal LayoutGroup lyProduc;
        internal CheckEdit chkProduct;
        internal LayoutItem lblProduct;
        internal ComboBoxEdit cbcProduct;
        internal LayoutGroup lgchequeno;
        internal LayoutItem laypay;
        internal TextEdit txtoldchqno;
        internal LayoutItem laypay1;
        internal TextEdit txtrecno;
        internal LayoutItem laypay2;
        internal TextEdit txtnewchqno;
        internal LayoutGroup lgflipper;
        internal TimeFlipper myFlipper;
        internal ActionControl btnBasic1;
        internal LayoutItem lgcrud;
        internal ActionControl btnBasic;
        internal LayoutGroup lytGrpOption;
        internal LayoutGroup lygclientbnk;
        internal DXTabControl myTabControl;
        internal DXTabItem tabDefault;
        internal GridControl gridCanaraclient;
        internal EvraNex dgvcaneraclient;
        internal DXTabItem tabDefault2;
        internal GridControl gridCanaraclientbnk;
        internal EvraNex dgvcaneraclientbnk;
        internal DXTabItem tabDefault3;
        internal GridControl gridCanaradp;
        internal EvraNex dgvCaneradp;
        internal DXTabItem tabDefault4;
        internal GridControl gridProductDet;
        internal EvraNex dgvProdctDet;
        internal DXTabItem tabDefault5;
        internal GridControl gridIntro;
        internal EvraNex dgvIntro;
        internal LayoutGroup lygridmtf;
        /// <summary>
        /// Main result grid: the lookup reply fills it for most options, and a segment change sets
        /// its source to null.
        /// </summary>
        internal GridControl grdmtfstock;
        internal EvraNex viewmtfstockmovre;
        internal LayoutGroup lguccmod;
        /// <summary>
        /// Before the named columns below, InitializeComponent inserts an unnamed first column
        /// whose cells are buttons wired to Button_Click.
        /// </summary>
        internal GridControl gridScanDocumentDetail;
        internal GridColumn cTermcode;
        internal GridColumn ClientCode;
        internal GridColumn ClientName;
        internal GridColumn cPAN;
        internal GridColumn cUccCategory;
        internal GridColumn fielddescription;
        internal GridColumn olddata;
        internal GridColumn newdata;
        internal GridColumn requesttype;
        internal GridColumn moddate;
        internal GridColumn maker;
        internal GridColumn checker;
        internal EvraNex grVWScanDocumentDetail;
		/// <summary>
		/// Handles the category lookup reply; which grid gets the data and which slot of the
		/// returned container list is read depend on tcoptionname.
		/// </summary>
		private void _master_getrmscatlookupCompleted(object sender, getrmscatlookupCompletedEventArgs e)
		{
			// The busy flags are cleared before anything else, so they end even when the reply is
			// an error and the method returns early. Only grdmtfstock's panel is hidden here;
			// gridScanDocumentDetail's panel is hidden only in the branches that use it.
			base.IsLoading = false;
			grdmtfstock.ShowLoadingPanel = false;
			// During a file import the handler stays attached, because each batch sends another
			// reply to this same handler; in every other case it detaches after one reply.
			if (!this.lbFileImport)
			{
				this._master.getrmscatlookupCompleted -= new EventHandler<getrmscatlookupCompletedEventArgs>(this._master_getrmscatlookupCompleted);
			}
			try
			{
				// Starts empty and is replaced by the unpacked slot in the branches that read slot
				// 0 or slot 1.
				List<rmscatlookup> list2 = new List<rmscatlookup>();
				// Returns early when the call failed or the result cannot be unpacked, so the
				// grids keep what they held before.
				if (!DeCompressor.ErrorHandle(e.Error, "", null, "") || !DeCompressor.Execute<List<ListContainer>>(e.Result, out this.mlist, true, "", ""))
				{
					return;
				}
				// A file import for this option can arrive in several replies. Each reply with a
				// count of zero or more adds to _listfinalPoaNonpoa, and the grid is filled only
				// when the count reaches zero.
				if (this.lbFileImport && this.tcoptionname == "brperadd22984")
				{
					// A negative count adds nothing. A count of zero adds this batch and then
					// fills the grid. For example, replies arriving with counts 2, 1 and 0 add
					// three batches, and only the third shows them.
					if (!(this.lnPoaNonpoaclinetcount < 0))
					{
						this.listpoa = DeCompressor.Execute<List<poanonpoaflag>>(this.mlist[2].ListItem, "");
						this._listfinalPoaNonpoa.AddRange(this.listpoa);
					}
					if (this.lnPoaNonpoaclinetcount == 0)
					{
						// Copies the accumulated rows into a new list, so the grid's source is a
						// separate list from the one later batches append to.
						this.listpoa = new List<poanonpoaflag>(this._listfinalPoaNonpoa);
						if (this.listpoa.Count > 0)
						{
							this.grdmtfstock.ItemsSource = this.listpoa;
							// Export is enabled, with loptionselect, only when rows were found;
							// the empty case leaves the button as it was.
							this.btnBasic.EnableButton(ButtonType.Export, this.loptionselect);
						}
						else
						{
							this.gridScanDocumentDetail.ShowLoadingPanel = false;
							this.grdmtfstock.ShowLoadingPanel = false;
							MessageHelper.Show("Details does not exist");
						}
					}

				}
				else if (this.tcoptionname == "brInspection2962" || this.tcoptionname == "brInspection2963" || this.tcoptionname == "brInspection2964" || this.tcoptionname == "brInspection2969" || this.tcoptionname == "brperadd22972" || this.tcoptionname == "brexpindfl2982")
				{
					// All six of these options read slot 1 of mlist.
					list2 = DeCompressor.Execute<List<rmscatlookup>>(this.mlist[1].ListItem, "");
					if (list2.Count > 0)
					{
						// Only brInspection2969 sends its rows to gridScanDocumentDetail; the
						// other five options send theirs to grdmtfstock.
						if (this.tcoptionname == "brInspection2969")
						{
							this.gridScanDocumentDetail.ItemsSource = list2;
							this.gridScanDocumentDetail.ShowLoadingPanel = false;
						}
						else if (this.tcoptionname == "brperadd22972")
						{
							// The first three rows are taken as income, refund and net, in that
							// order, so fewer than three rows would throw here. For a start date
							// in March 2024 the first label reads "Total Income Of March 2024".
							if (list2[0].cClientCode == "INCOME")
							{
								list2[0].cClientCode = "Total Income Of "+ dtStart.DateTime.ToString("MMMM")+" "+dtStart.DateTime.Year;
							}
							list2[1].cClientCode = "Total Of Refund Amount";
							list2[2].cClientCode = "Net Effect For The Month " + this.dtStart.DateTime.ToString("MMMM") + " " + this.dtStart.DateTime.Year;
							this.grdmtfstock.ItemsSource = list2;
							this.grdmtfstock.ShowLoadingPanel = false;
						}
						else
						{
							this.grdmtfstock.ItemsSource = list2;
							this.grdmtfstock.ShowLoadingPanel = false;
						}
					}
					else
					{
						this.gridScanDocumentDetail.ShowLoadingPanel = false;
						this.grdmtfstock.ShowLoadingPanel = false;
						MessageHelper.Show("Details does not exist");
					}
				}
				else if (this.tcoptionname == "brperadd22984")
				{
					// Outside a file import, this option reads slot 2 in a single reply, with no
					// accumulation.
					this.listpoa = DeCompressor.Execute<List<poanonpoaflag>>(this.mlist[2].ListItem, "");
					if (this.listpoa.Count > 0)
					{
						this.grdmtfstock.ItemsSource = this.listpoa;
						this.btnBasic.EnableButton(ButtonType.Export, this.loptionselect);
					}
					else
					{
						this.gridScanDocumentDetail.ShowLoadingPanel = false;
						this.grdmtfstock.ShowLoadingPanel = false;
						MessageHelper.Show("Details does not exist");
					}
				}
				else
				{
					// Any other option is treated as a receipt and cheque number check against
					// slot 0. A match clears the new cheque number only if at least one of the two
					// numbers was entered.
					list2 = DeCompressor.Execute<List<rmscatlookup>>(this.mlist[0].ListItem, "");
					if (list2.Count > 0)
					{
						if (!string.IsNullOrWhiteSpace(this.txtoldchqno.Text) || !string.IsNullOrWhiteSpace(this.txtrecno.Text))
						{
							this.txtnewchqno.Text = string.Empty;
						}
						else
						{
							MessageHelper.Show("Receipt no and Cheque no can not be empty");
						}
					}
					else
					{
						MessageHelper.Show("Receipt no and Cheque no does not match");
					}
				}
			}
			catch (Exception ex)
			{
				// Any exception, including an out-of-range slot index on mlist, is logged with its
				// message, stack trace and this method's name. The grids keep whatever source they
				// held before.
				LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
			}
		}
		private void dtStart_LostFocus(object sender, RoutedEventArgs e)
		{

		}

		private void dtStart_LostFocus_1(object sender, RoutedEventArgs e)
		{

		}
		/// <summary>
		/// Attached to CboSegment.Validate; the empty body leaves the validation arguments
		/// unchanged.
		/// </summary>
		private void CboSegment_Validate(object sender, ValidationEventArgs e)
		{
			
		}
		/// <summary>
		/// Changing the segment rebuilds the grid columns and drops the old rows, so rows from one
		/// segment never appear under another segment's columns.
		/// </summary>
		private void CboSegment_SelectedIndexChanged(object sender, RoutedEventArgs e)
		{
			// Columns are rebuilt, with an empty argument, before the source is cleared.
			this.GridColumnGenerator("");
			this.grdmtfstock.ItemsSource = null;
		}
		/// <summary>
		/// Builds the tree from the top down: each control is created, its handlers are attached,
		/// and it is then wrapped in a LayoutItem or group and added to its parent. The order of
		/// the Children.Add calls is the order in which the controls appear. lyapdates and
		/// lyentireclients get a CheckEdit header through CreateHeaderCheckTemplate. The last step
		/// puts LayoutRoot into Content. Calling this again creates a new set of controls, replaces
		/// every field and Content, and leaves the old controls unshown.
		/// </summary>
		public void InitializeComponent()
		{
			this.LayoutRoot = new LayoutControl();
			this.lytGrpMain = new LayoutGroup();
			this.grpSelection = new LayoutGroup();

			this.lblFirm = new LayoutItem();
			this.ccboFirm = new ComboBoxEdit();
			this.ccboFirm.KeyDown += new KeyEventHandler(this.ccboFirm_KeyDown);
			this.lblFirm.Content = this.ccboFirm;
			this.grpSelection.Children.Add(this.lblFirm);

			this.lyPoatoNonPoa = new LayoutGroup();
			this.lgFundedstock = new LayoutGroup();
			this.chkPoatoNonpoa = new CheckEdit();
			this.chkPoatoNonpoa.EditValueChanged += new EditValueChangedEventHandler(this.chkPoatoNonpoa_EditValueChanged);
			this.lgFundedstock.Children.Add(this.chkPoatoNonpoa);
			this.lyPoatoNonPoa.Children.Add(this.lgFundedstock);
			this.lblFile = new LayoutItem();
			this.txtFileName = new TextEdit();
			this.lblFile.Content = this.txtFileName;
			this.lyPoatoNonPoa.Children.Add(this.lblFile);
			this.btnPath = new Button();
			this.btnPath.Click += new RoutedEventHandler(this.btnPath_Click);
			this.lyPoatoNonPoa.Children.Add(this.btnPath);
			this.grpSelection.Children.Add(this.lyPoatoNonPoa);

			this.lbldtStart = new LayoutItem();
			this.dtStart = new DateEdit();
			this.dtStart.Validate += new ValidateEventHandler(this.dtStart_Validate);
			this.lbldtStart.Content = this.dtStart;
			this.grpSelection.Children.Add(this.lbldtStart);

			this.lyttimer = new LayoutItem();
			this.spintimer = new SpinEdit();
			this.lyttimer.Content = this.spintimer;
			this.grpSelection.Children.Add(this.lyttimer);

			this.lycrocine1 = new LayoutItem();
			this.txtcashlast = new MyCrocine();
			this.lycrocine1.Content = this.txtcashlast;
			this.grpSelection.Children.Add(this.lycrocine1);

			this.lycrocine2 = new LayoutItem();
			this.txtfolast = new MyCrocine();
			this.lycrocine2.Content = this.txtfolast;
			this.grpSelection.Children.Add(this.lycrocine2);

			this.lbldtEnd = new LayoutItem();
			this.dtEnd = new DateEdit();
			this.lbldtEnd.Content = this.dtEnd;
			this.grpSelection.Children.Add(this.lbldtEnd);

			this.lyapdates = new LayoutGroup();
			this.lyapdates.View = LayoutGroupView.GroupBox;
			this.lyapdates.HeaderTemplate = CreateHeaderCheckTemplate(this.chkdate_Loaded, this.chkdate_Checked, this.chkdate_Unchecked);
			this.lblapstartdt = new LayoutItem();
			this.dtAPStart = new DateEdit();
			this.lblapstartdt.Content = this.dtAPStart;
			this.lyapdates.Children.Add(this.lblapstartdt);
			this.lblApdtEnd = new LayoutItem();
			this.dtAPEnd = new DateEdit();
			this.lblApdtEnd.Content = this.dtAPEnd;
			this.lyapdates.Children.Add(this.lblApdtEnd);
			this.grpSelection.Children.Add(this.lyapdates);

			this.lyaccopeninstdt = new LayoutItem();
			this.dtStartCreationDate = new DateEdit();
			this.lyaccopeninstdt.Content = this.dtStartCreationDate;
			this.grpSelection.Children.Add(this.lyaccopeninstdt);

			this.lyaccopenedt = new LayoutItem();
			this.dtEndCreationDate = new DateEdit();
			this.lyaccopenedt.Content = this.dtEndCreationDate;
			this.grpSelection.Children.Add(this.lyaccopenedt);

			this.lblSelectionCriteria = new LayoutItem();
			this.ccboCriteria = new ComboBoxEdit();
			this.lblSelectionCriteria.Content = this.ccboCriteria;
			this.grpSelection.Children.Add(this.lblSelectionCriteria);

			this.lysegment = new LayoutItem();
			this.CboSegment = new ComboBoxEdit();
			this.CboSegment.KeyDown += new KeyEventHandler(this.cboSegment_keydown);
			this.CboSegment.Validate += new ValidateEventHandler(this.CboSegment_Validate);
			this.CboSegment.SelectedIndexChanged += new RoutedEventHandler(this.CboSegment_SelectedIndexChanged);
			this.lysegment.Content = this.CboSegment;
			this.grpSelection.Children.Add(this.lysegment);

			this.lblExchangeBooktype = new LayoutItem();
			this.cboExchangeBooktype = new MyLookUp();
			this.cboExchangeBooktype.PopupClosed += new ClosePopupEventHandler(this.cboExchangeBooktype_PopupClosed);
			this.lblExchangeBooktype.Content = this.cboExchangeBooktype;
			this.grpSelection.Children.Add(this.lblExchangeBooktype);

			this.liccode = new LayoutItem();
			this.ctxtClientCode = new TextEdit();
			this.ctxtClientCode.Validate += new ValidateEventHandler(this.ctxtClientCode_LostFocus);
			this.liccode.Content = this.ctxtClientCode;
			this.grpSelection.Children.Add(this.liccode);

			this.liccodebtn = new LayoutItem();
			this.btnSearch = new MyButtonEdit();
			this.btnSearch.Click += new MouseButtonEventHandler(this.btnSearch_Click);
			this.liccodebtn.Content = this.btnSearch;
			this.grpSelection.Children.Add(this.liccodebtn);

			this.lggst = new LayoutGroup();
			this.ctxtGCST = new MySearchEdit();
			this.ctxtGCST.SearchClicked += new EventHandler<SimpleSearchEditArgs>(this.ctxtFromClient_SearchClicked);
			this.lggst.Children.Add(this.ctxtGCST);
			this.ctxtSGST = new MySearchEdit();
			this.ctxtSGST.SearchClicked += new EventHandler<SimpleSearchEditArgs>(this.ctxtFromClient_SearchClicked);
			this.lggst.Children.Add(this.ctxtSGST);
			this.ctxtIGST = new MySearchEdit();
			this.ctxtIGST.SearchClicked += new EventHandler<SimpleSearchEditArgs>(this.ctxtFromClient_SearchClicked);
			this.lggst.Children.Add(this.ctxtIGST);
			this.grpSelection.Children.Add(this.lggst);

			this.lytClientName = new LayoutItem();
			this.txtClName = new TextEdit();
			this.lytClientName.Content = this.txtClName;
			this.grpSelection.Children.Add(this.lytClientName);

			this.LayActiveClientsOnly = new LayoutItem();
			this.chkActiveClientParticipant = new CheckEdit();
			this.LayActiveClientsOnly.Content = this.chkActiveClientParticipant;
			this.grpSelection.Children.Add(this.LayActiveClientsOnly);

			this.lypledgeeid = new LayoutItem();
			this.lePledgeedpid = new LookUpEdit();
			this.lePledgeedpid.KeyDown += new KeyEventHandler(this.lePledgee_Keydown);
			this.lePledgeedpid.SelectedIndexChanged += new RoutedEventHandler(this.lePledgeedpid_SelectedIndexChanged);
			this.lypledgeeid.Content = this.lePledgeedpid;
			this.grpSelection.Children.Add(this.lypledgeeid);

			this.lytDpCode = new LayoutItem();
			this.txtdpcode = new TextEdit();
			this.lytDpCode.Content = this.txtdpcode;
			this.grpSelection.Children.Add(this.lytDpCode);

			this.lyversion = new LayoutItem();
			this.ccboVersionControl = new ComboBoxEdit();
			this.lyversion.Content = this.ccboVersionControl;
			this.grpSelection.Children.Add(this.lyversion);

			this.lyExch = new LayoutItem();
			this.cboExchange = new ComboBoxEdit();
			this.lyExch.Content = this.cboExchange;
			this.grpSelection.Children.Add(this.lyExch);

			this.lypledgecontrol = new LayoutItem();
			this.cbopledge = new ComboBoxEdit();
			this.lypledgecontrol.Content = this.cbopledge;
			this.grpSelection.Children.Add(this.lypledgecontrol);

			this.lyentireclients = new LayoutGroup();
			this.lyentireclients.View = LayoutGroupView.GroupBox;
			this.lyentireclients.HeaderTemplate = CreateHeaderCheckTemplate(this.chkEntrClints_Loaded, this.chkEntrClints_Checked, this.chkEntrClints_Unchecked);
			this.layUnderlyingSelection = new LayoutGroup();
			this.layoutItem12 = new LayoutItem();
			this.layUnderlyingSelection.Children.Add(this.layoutItem12);
			this.layoutItem13 = new LayoutItem();
			this.chkRange = new RadioButton();
			this.chkRange.Checked += new RoutedEventHandler(this.chkRange_Checked);
			this.chkRange.Unchecked += new RoutedEventHandler(this.chkRange_Unchecked);
			this.chkRange.GotFocus += new RoutedEventHandler(this.chkUDS_GotFocus);
			this.chkRange.LostFocus += new RoutedEventHandler(this.chkUDS_LostFocus);
			this.layoutItem13.Content = this.chkRange;
			this.layUnderlyingSelection.Children.Add(this.layoutItem13);
			this.layoutItem14 = new LayoutItem();
			this.chkUDS = new RadioButton();
			this.chkUDS.GotFocus += new RoutedEventHandler(this.chkUDS_GotFocus);
			this.chkUDS.LostFocus += new RoutedEventHandler(this.chkUDS_LostFocus);
			this.chkUDS.Checked += new RoutedEventHandler(this.chkUDS_Checked);
			this.layoutItem14.Content = this.chkUDS;
			this.layUnderlyingSelection.Children.Add(this.layoutItem14);
			this.layoutItem18 = new LayoutItem();
			this.ctxtUdsSel = new ButtonEdit();
			this.UdsSearchBtn = new ButtonInfo();
			this.UdsSearchBtn.Click += new RoutedEventHandler(this.ButtonInfo_Click);
			this.ctxtUdsSel.Buttons.Add(this.UdsSearchBtn);
			this.layoutItem18.Content = this.ctxtUdsSel;
			this.layUnderlyingSelection.Children.Add(this.layoutItem18);
			this.layoutItem15 = new LayoutItem();
			this.butNameFrom = new ButtonEdit();
			this.btnInfSearch = new ButtonInfo();
			this.btnInfSearch.Click += new RoutedEventHandler(this.ButtonInfo_Click);
			this.butNameFrom.Buttons.Add(this.btnInfSearch);
			this.layoutItem15.Content = this.butNameFrom;
			this.layUnderlyingSelection.Children.Add(this.layoutItem15);
			this.layoutItem16 = new LayoutItem();
			this.butNameTo = new ButtonEdit();
			this.btnInfSearch1 = new ButtonInfo();
			this.btnInfSearch1.Click += new RoutedEventHandler(this.ButtonInfo_Click_1);
			this.butNameTo.Buttons.Add(this.btnInfSearch1);
			this.layoutItem16.Content = this.butNameTo;
			this.layUnderlyingSelection.Children.Add(this.layoutItem16);
			this.lyentireclients.Children.Add(this.layUnderlyingSelection);
			this.grpSelection.Children.Add(this.lyentireclients);

			this.lyProduc = new LayoutGroup();
			this.chkProduct = new CheckEdit();
			this.chkProduct.Checked += new RoutedEventHandler(this.chkProduct_Checked);
			this.chkProduct.Unchecked += new RoutedEventHandler(this.chkProduct_Unchecked);
			this.lyProduc.Children.Add(this.chkProduct);
			this.lblProduct = new LayoutItem();
			this.cbcProduct = new ComboBoxEdit();
			this.lblProduct.Content = this.cbcProduct;
			this.lyProduc.Children.Add(this.lblProduct);
			this.grpSelection.Children.Add(this.lyProduc);

			this.lgchequeno = new LayoutGroup();
			this.laypay = new LayoutItem();
			this.txtoldchqno = new TextEdit();
			this.laypay.Content = this.txtoldchqno;
			this.lgchequeno.Children.Add(this.laypay);
			this.laypay1 = new LayoutItem();
			this.txtrecno = new TextEdit();
			this.txtrecno.Validate += new ValidateEventHandler(this.txtpayno1_Validate);
			this.laypay1.Content = this.txtrecno;
			this.lgchequeno.Children.Add(this.laypay1);
			this.laypay2 = new LayoutItem();
			this.txtnewchqno = new TextEdit();
			this.laypay2.Content = this.txtnewchqno;
			this.lgchequeno.Children.Add(this.laypay2);
			this.grpSelection.Children.Add(this.lgchequeno);

			this.lgflipper = new LayoutGroup();
			this.myFlipper = new TimeFlipper();
			this.lgflipper.Children.Add(this.myFlipper);
			this.btnBasic1 = new ActionControl();
			this.lgflipper.Children.Add(this.btnBasic1);
			this.grpSelection.Children.Add(this.lgflipper);

			this.lgcrud = new LayoutItem();
			this.btnBasic = new ActionControl();
			this.lgcrud.Content = this.btnBasic;
			this.grpSelection.Children.Add(this.lgcrud);

			this.lytGrpMain.Children.Add(this.grpSelection);

			this.lytGrpOption = new LayoutGroup();

			this.lygclientbnk = new LayoutGroup();
			this.myTabControl = new DXTabControl();
			this.tabDefault = new DXTabItem();
			this.gridCanaraclient = new GridControl();
			this.dgvcaneraclient = new EvraNex();
			this.gridCanaraclient.View = this.dgvcaneraclient;
			this.tabDefault.Content = this.gridCanaraclient;
			this.myTabControl.Items.Add(this.tabDefault);
			this.tabDefault2 = new DXTabItem();
			this.gridCanaraclientbnk = new GridControl();
			this.dgvcaneraclientbnk = new EvraNex();
			this.gridCanaraclientbnk.View = this.dgvcaneraclientbnk;
			this.tabDefault2.Content = this.gridCanaraclientbnk;
			this.myTabControl.Items.Add(this.tabDefault2);
			this.tabDefault3 = new DXTabItem();
			this.gridCanaradp = new GridControl();
			this.dgvCaneradp = new EvraNex();
			this.gridCanaradp.View = this.dgvCaneradp;
			this.tabDefault3.Content = this.gridCanaradp;
			this.myTabControl.Items.Add(this.tabDefault3);
			this.tabDefault4 = new DXTabItem();
			this.gridProductDet = new GridControl();
			this.dgvProdctDet = new EvraNex();
			this.gridProductDet.View = this.dgvProdctDet;
			this.tabDefault4.Content = this.gridProductDet;
			this.myTabControl.Items.Add(this.tabDefault4);
			this.tabDefault5 = new DXTabItem();
			this.gridIntro = new GridControl();
			this.dgvIntro = new EvraNex();
			this.gridIntro.View = this.dgvIntro;
			this.tabDefault5.Content = this.gridIntro;
			this.myTabControl.Items.Add(this.tabDefault5);
			this.lygclientbnk.Children.Add(this.myTabControl);
			this.lytGrpOption.Children.Add(this.lygclientbnk);

			this.lygridmtf = new LayoutGroup();
			this.grdmtfstock = new GridControl();
			this.viewmtfstockmovre = new EvraNex();
			this.grdmtfstock.View = this.viewmtfstockmovre;
			this.lygridmtf.Children.Add(this.grdmtfstock);
			this.lytGrpOption.Children.Add(this.lygridmtf);

			this.lguccmod = new LayoutGroup();
			this.gridScanDocumentDetail = new GridControl();
			FrameworkElementFactory button = new FrameworkElementFactory(typeof(Button));
			button.AddHandler(Button.ClickEvent, new RoutedEventHandler(this.Button_Click));
			GridColumn buttonColumn = new GridColumn();
			buttonColumn.CellTemplate = new DataTemplate { VisualTree = button };
			this.gridScanDocumentDetail.Columns.Add(buttonColumn);
			this.cTermcode = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.cTermcode);
			this.ClientCode = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.ClientCode);
			this.ClientName = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.ClientName);
			this.cPAN = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.cPAN);
			this.cUccCategory = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.cUccCategory);
			this.fielddescription = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.fielddescription);
			this.olddata = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.olddata);
			this.newdata = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.newdata);
			this.requesttype = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.requesttype);
			this.moddate = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.moddate);
			this.maker = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.maker);
			this.checker = new GridColumn();
			this.gridScanDocumentDetail.Columns.Add(this.checker);
			this.grVWScanDocumentDetail = new EvraNex();
			this.gridScanDocumentDetail.View = this.grVWScanDocumentDetail;
			this.lguccmod.Children.Add(this.gridScanDocumentDetail);
			this.lytGrpOption.Children.Add(this.lguccmod);

			this.lytGrpMain.Children.Add(this.lytGrpOption);
			this.LayoutRoot.Children.Add(this.lytGrpMain);
			this.Content = this.LayoutRoot;
		}
		/// <summary>
		/// Builds a group header holding a CheckEdit, with the given handlers attached to every
		/// instance the template creates.
		/// </summary>
		private static DataTemplate CreateHeaderCheckTemplate(RoutedEventHandler loaded, RoutedEventHandler checkedHandler, RoutedEventHandler uncheckedHandler)
		{
			// A factory is used instead of a single CheckEdit, so each time the template is
			// applied a new CheckEdit is created with all three handlers attached.
			FrameworkElementFactory check = new FrameworkElementFactory(typeof(CheckEdit));
			check.AddHandler(FrameworkElement.LoadedEvent, loaded);
			check.AddHandler(CheckEdit.CheckedEvent, checkedHandler);
			check.AddHandler(CheckEdit.UncheckedEvent, uncheckedHandler);
			// Applied as a group HeaderTemplate, so the header shows this CheckEdit.
			return new DataTemplate { VisualTree = check };
		}
		/// <summary>
		/// Despite its event type, this reply fills only the product list; slot 2 of the unpacked
		/// container list is read as product rows.
		/// </summary>
		private void ppn(object src, getTrialBalanceDetailsCompletedEventArgs e)
		{
			base.IsLoading = false;
			// Starts empty and is overwritten by the out parameter only if unpacking runs.
			List<ListContainer> list = new List<ListContainer>();
			// If mClient1 has been cleared, the reply is ignored.
			if (this.mClient1 == null)
			{
				return;
			}
			// ErrorHandle runs first, so a reply with an error never gets unpacked; if either step
			// fails, cbcProduct keeps its old items.
			if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out list))
			{
				// Products come from slot 2 of the reply; the first item is selected and then all
				// items are selected.
				this.cbcProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(list[2].ListItem, "");
				// The names refer to properties of GetProductMaster: the description is shown, and
				// the product code is the value.
				this.cbcProduct.DisplayMember = "CPRODUCTDESCRIPTION";
				this.cbcProduct.ValueMember = "NPRODUCTCODE";
				this.cbcProduct.SelectedIndex = 0;
				this.cbcProduct.SelectAllItems();
			}
		}
	}
}
