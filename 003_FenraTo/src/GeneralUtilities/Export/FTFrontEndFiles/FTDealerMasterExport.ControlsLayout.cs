/*
 * Builds the whole visual tree of the dealer master export screen in code rather than from markup.
 * The constructor runs three steps in a fixed order: create every editor, nest them into layout
 * items and groups, then subscribe the class's handler methods to their events. The finished
 * LayoutRoot becomes the control's Content. The order matters because CreateLayout and
 * AttachEventHandlers read the editor fields, which are null until CreateEditors has assigned
 * them; reordering the calls would add nulls to groups or throw on the first handler subscription.
 */
using System.Windows;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using System.Windows.Controls;


namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
	public partial class FTDealerMasterExport : BaseControl, IBaseControl
	{
		/// <summary>
		/// Root of the screen and the value assigned to Content; it stacks lyoutTop above
		/// lyoutGrid, so all criteria editors sit above the result grid.
		/// </summary>
		internal LayoutControl LayoutRoot;
		internal LayoutGroup lyoutTop;
		internal LayoutGroup lytgFirmnumber;
		internal CheckEdit nchkEntireFirmnumber;
		internal LayoutItem lblFirmnumber;
		internal ComboBoxEdit ccboFirmnumber;
		/// <summary>
		/// Despite its label-style name this is a LayoutGroup; it holds the nchkEntireClients check
		/// box next to the lblClients item that wraps the start client code box.
		/// </summary>
		internal LayoutGroup lblEntireClients;
		internal CheckEdit nchkEntireClients;
		internal LayoutItem lblClients;
		internal TextEdit ctxtstartclientcode;
		internal LayoutGroup lytgrpDealerCode;
		internal CheckEdit nchkDealerCodeTemplt;
		internal TextEdit txtFromDealerCode;
		internal TextEdit txttoDealerCode;
		internal LayoutGroup lytgDateCriteria;
		internal CheckEdit nchkTimeSelection;
		internal CheckEdit chkeditModifiedData;
		internal LayoutItem lblStartDate;
		internal DateEdit dtxtStartdate;
		internal LayoutItem lblEndDate;
		internal DateEdit dtxtEnddate;
		internal LayoutGroup lytgOtherCriteria;
		internal LayoutItem lblTransactionDate;
		internal DateEdit dtxtTransactionDate;
		internal LayoutItem layoutItem2;
		internal MyLookUp cboExchangeBooktype;
		internal LayoutItem lytExportDataFor;
		internal ComboBoxEdit ccboExportdatafor;
		internal LayoutItem lytSelection;
		internal ComboBoxEdit cboSelectionCriteria;
		/// <summary>
		/// Style settings shared with cboSelectionCriteria; CheckedComboBoxStyleSettings turns that
		/// combo into a checked, multi-select list, so its edit value can hold several selections
		/// rather than one.
		/// </summary>
		internal CheckedComboBoxStyleSettings chkcboSelect;
		internal LayoutGroup lgExchange;
		internal CheckEdit chkEntireExchange;
		internal ComboBoxEdit cboEntireExchange;
		/// <summary>
		/// Same multi-select style as chkcboSelect, but applied to cboEntireExchange, letting
		/// several exchanges be checked at once.
		/// </summary>
		internal CheckedComboBoxStyleSettings chkExchangeMultiSelect;
		internal LayoutGroup lgSebiProduct;
		internal CheckEdit chkSebiProduct;
		internal ComboBoxEdit cboSebiProduct;
		internal LayoutGroup lgTransDate;
		internal LayoutItem liTransDate;
		internal DateEdit deTransDate;
		internal LayoutGroup lgBranch;
		internal CheckEdit nchkEntireBranch;
		internal LayoutItem lblBranch;
		internal TextEdit txtBranchcode;
		/// <summary>
		/// Placed directly in lyoutTop without a LayoutItem wrapper, so it appears among the
		/// criteria groups rather than with the grid.
		/// </summary>
		internal ActionControl navCrud;
		internal LayoutGroup layoutFlip;
		/// <summary>
		/// Sole child of the layoutFlip group.
		/// </summary>
		internal TimeFlipper myFlipper;
		internal LayoutGroup lytgrpUserDefined;
		internal LayoutGroup lytProd;
		internal LayoutItem lytPrdctEnabled;
		internal SpinEdit spinPrdctEnabled;
		internal LayoutItem lytBrokerID;
		internal SpinEdit spinBrokerID;
		internal LayoutGroup lytInvestr;
		internal LayoutItem lytRoleName;
		internal SpinEdit spinRoleName;
		internal LayoutItem lytAccessType;
		internal SpinEdit spinAccessType;
		internal LayoutGroup lgpBranchDec;
		internal LayoutItem lytBranchId;
		internal SpinEdit spinBranchId;
		internal LayoutItem lytDecimalPref;
		internal SpinEdit spinDecimalPref;
		internal LayoutGroup lytClientInfo;
		internal LayoutItem lytClientType;
		internal SpinEdit spinClientType;
		internal LayoutItem lytDealerID;
		internal SpinEdit spinDealerID;
		internal LayoutGroup lytClientInfo2;
		internal LayoutItem lytUserDefined7;
		internal SpinEdit spinUserDefined7;
		internal LayoutItem lytUserDefined8;
		internal SpinEdit spinUserDefined8;
		internal LayoutGroup lgSeqFrequency;
		internal LayoutItem lySequence;
		internal ComboBoxEdit ccboSequence;
		internal LayoutItem lyFreuency;
		internal ComboBoxEdit ccboFrequency;
		internal LayoutGroup lgResetFlag;
		internal LayoutItem lytransresetflag;
		internal CheckEdit chkAutotranpswreset;
		internal LayoutItem lyResetansflag;
		internal CheckEdit chkResetansflag;
		internal LayoutGroup lgOtherOptions;
		internal LayoutGroup lgAsianClientUserDefined;
		internal LayoutItem liClientCategory;
		internal SpinEdit spinClientCategory;
		internal LayoutItem liClientProfile;
		internal SpinEdit spinClientProfile;
		internal LayoutItem liClientPrefix;
		internal SpinEdit spinClientPrefix;
		internal LayoutItem lyIgnoreTransaction;
		internal CheckEdit chkIgnoreTransaction;
		internal LayoutItem lyactive;
		internal CheckEdit chkactive;
		internal LayoutItem lytlblversionControl;
		internal ComboBoxEdit cboVersionControl;
		internal LayoutItem lytlblExportCriteria;
		internal ComboBoxEdit ccboExportcriteria;
		internal LayoutItem lytLastPrice;
		internal TextEdit ctxtLastPrice;
		internal LayoutItem lblSelectionCriteria;
		internal ComboBoxEdit cboSeleCrit;
		internal LayoutItem lytitmMapping;
		internal ComboBoxEdit cboMapping;
		internal CheckEdit chkIgnoreProvider;
		internal CheckEdit chkAdhocMar;
		internal CheckEdit chkcashcomcombined;
		internal LayoutGroup lytlblBranchRegionCriteria;
		internal RadioButton rdobtnBranchRegionCriteria;
		internal LayoutItem lytlblRegionBranchCriteria;
		internal RadioButton rdoRegion;
		internal LayoutItem fmlyIDSelection;
		internal ComboBoxEdit cbofmlyIDSelection;
		internal LayoutItem lytMarketWatch;
		internal LayoutItem lytfamilyAcnt;
		internal SpinEdit spinFamilyAcnt;
		internal LayoutItem liProductClassification;
		internal ComboBoxEdit cboProductClassification;
		internal LayoutItem liSegment;
		internal ComboBoxEdit cboSegment;
		internal LayoutItem lytNCLTranDate;
		internal DateEdit dtxtNCLTrandate;
		internal LayoutItem lytTranDate;
		internal DateEdit dtxtTrandate;
		internal LayoutItem lytFnDate;
		internal DateEdit dtxtFndate;
		internal LayoutItem lyHaricut;
		internal TextEdit txtHaircut;
		internal LayoutItem lytPOADate;
		internal DateEdit dtxtPOAdate;
		internal LayoutItem lblage;
		internal SpinEdit spinage;
		internal LayoutItem liClientCustId;
		internal SpinEdit spinClientCustId;
		internal LayoutItem lytloginDate;
		internal DateEdit dtxtLogindate;
		internal LayoutItem lyEventforsmsandemail;
		internal ComboBoxEdit ctxtEventforsmsandemail;
		internal LayoutItem lyincludeNRI;
		internal CheckEdit chkincludeNRI;
		internal LayoutItem lytFinuptoDate;
		internal DateEdit dtxtFinUptodate;
		internal LayoutGroup lyoutGrid;
		/// <summary>
		/// Result grid; it is the only element in lyoutGrid and uses grvwDelMastExportr as its
		/// view.
		/// </summary>
		internal GridControl grdDelMastExport;
		/// <summary>
		/// Created before the grid and assigned as its View in CreateEditors.
		/// </summary>
		internal EvraNex grvwDelMastExportr;

		/// <summary>
		/// Unlike the other controls this is private, gets no Name and is added to
		/// lytgOtherCriteria without a LayoutItem; its Click is routed to DateSearchClick_Click.
		/// </summary>
		private MyButtonEdit dateSearchButton;

		public FTDealerMasterExport()
		{
			// Every field below is still null until this call returns, so nothing in the
			// constructor may touch the editors before it.
			InitializeComponent();
		}

		/// <summary>
		/// Order is required: CreateLayout wraps the instances made by CreateEditors,
		/// AttachEventHandlers subscribes to those same instances, and Content is only set once
		/// LayoutRoot exists.
		/// </summary>
		private void InitializeComponent()
		{
			CreateEditors();
			CreateLayout();
			AttachEventHandlers();
			Content = LayoutRoot;
		}

		/// <summary>
		/// Instantiates each editor and stores it in its field, giving it a Name equal to the field
		/// name. Where one object depends on another, such as style settings for a combo or a view
		/// for the grid, the dependency is created first so it can be set in the initializer.
		/// </summary>
		private void CreateEditors()
		{
			nchkEntireFirmnumber = new CheckEdit { Name = "nchkEntireFirmnumber" };
			ccboFirmnumber = new ComboBoxEdit { Name = "ccboFirmnumber" };
			nchkEntireClients = new CheckEdit { Name = "nchkEntireClients" };
			ctxtstartclientcode = new TextEdit { Name = "ctxtstartclientcode" };
			nchkDealerCodeTemplt = new CheckEdit { Name = "nchkDealerCodeTemplt" };
			txtFromDealerCode = new TextEdit { Name = "txtFromDealerCode" };
			txttoDealerCode = new TextEdit { Name = "txttoDealerCode" };
			nchkTimeSelection = new CheckEdit { Name = "nchkTimeSelection" };
			chkeditModifiedData = new CheckEdit { Name = "chkeditModifiedData" };
			dtxtStartdate = new DateEdit { Name = "dtxtStartdate" };
			dtxtEnddate = new DateEdit { Name = "dtxtEnddate" };
			dtxtTransactionDate = new DateEdit { Name = "dtxtTransactionDate" };
			// Gets no Name, unlike every other editor created here.
			dateSearchButton = new MyButtonEdit();
			cboExchangeBooktype = new MyLookUp { Name = "cboExchangeBooktype" };
			ccboExportdatafor = new ComboBoxEdit { Name = "ccboExportdatafor" };
			chkcboSelect = new CheckedComboBoxStyleSettings();
			// The initializer reads chkcboSelect, so the style settings must be created on the
			// line before; moving this line up would assign null style settings.
			cboSelectionCriteria = new ComboBoxEdit { Name = "cboSelectionCriteria", StyleSettings = chkcboSelect };
			chkEntireExchange = new CheckEdit { Name = "chkEntireExchange" };
			chkExchangeMultiSelect = new CheckedComboBoxStyleSettings();
			// Same dependency as cboSelectionCriteria: chkExchangeMultiSelect must already exist
			// when this combo is initialized.
			cboEntireExchange = new ComboBoxEdit { Name = "cboEntireExchange", StyleSettings = chkExchangeMultiSelect };
			chkSebiProduct = new CheckEdit { Name = "chkSebiProduct" };
			cboSebiProduct = new ComboBoxEdit { Name = "cboSebiProduct" };
			deTransDate = new DateEdit { Name = "deTransDate" };
			nchkEntireBranch = new CheckEdit { Name = "nchkEntireBranch" };
			txtBranchcode = new TextEdit { Name = "txtBranchcode" };
			// Created with the editors so CreateLayout can place it directly into lyoutTop.
			navCrud = new ActionControl { Name = "navCrud" };
			myFlipper = new TimeFlipper { Name = "myFlipper" };
			spinPrdctEnabled = new SpinEdit { Name = "spinPrdctEnabled" };
			spinBrokerID = new SpinEdit { Name = "spinBrokerID" };
			spinRoleName = new SpinEdit { Name = "spinRoleName" };
			spinAccessType = new SpinEdit { Name = "spinAccessType" };
			spinBranchId = new SpinEdit { Name = "spinBranchId" };
			spinDecimalPref = new SpinEdit { Name = "spinDecimalPref" };
			spinClientType = new SpinEdit { Name = "spinClientType" };
			spinDealerID = new SpinEdit { Name = "spinDealerID" };
			spinUserDefined7 = new SpinEdit { Name = "spinUserDefined7" };
			spinUserDefined8 = new SpinEdit { Name = "spinUserDefined8" };
			ccboSequence = new ComboBoxEdit { Name = "ccboSequence" };
			ccboFrequency = new ComboBoxEdit { Name = "ccboFrequency" };
			chkAutotranpswreset = new CheckEdit { Name = "chkAutotranpswreset" };
			chkResetansflag = new CheckEdit { Name = "chkResetansflag" };
			spinClientCategory = new SpinEdit { Name = "spinClientCategory" };
			spinClientProfile = new SpinEdit { Name = "spinClientProfile" };
			spinClientPrefix = new SpinEdit { Name = "spinClientPrefix" };
			chkIgnoreTransaction = new CheckEdit { Name = "chkIgnoreTransaction" };
			chkactive = new CheckEdit { Name = "chkactive" };
			cboVersionControl = new ComboBoxEdit { Name = "cboVersionControl" };
			ccboExportcriteria = new ComboBoxEdit { Name = "ccboExportcriteria" };
			ctxtLastPrice = new TextEdit { Name = "ctxtLastPrice" };
			cboSeleCrit = new ComboBoxEdit { Name = "cboSeleCrit" };
			cboMapping = new ComboBoxEdit { Name = "cboMapping" };
			chkIgnoreProvider = new CheckEdit { Name = "chkIgnoreProvider" };
			chkAdhocMar = new CheckEdit { Name = "chkAdhocMar" };
			chkcashcomcombined = new CheckEdit { Name = "chkcashcomcombined" };
			rdobtnBranchRegionCriteria = new RadioButton { Name = "rdobtnBranchRegionCriteria" };
			rdoRegion = new RadioButton { Name = "rdoRegion" };
			cbofmlyIDSelection = new ComboBoxEdit { Name = "cbofmlyIDSelection" };
			spinFamilyAcnt = new SpinEdit { Name = "spinFamilyAcnt" };
			cboProductClassification = new ComboBoxEdit { Name = "cboProductClassification" };
			cboSegment = new ComboBoxEdit { Name = "cboSegment" };
			dtxtNCLTrandate = new DateEdit { Name = "dtxtNCLTrandate" };
			dtxtTrandate = new DateEdit { Name = "dtxtTrandate" };
			dtxtFndate = new DateEdit { Name = "dtxtFndate" };
			txtHaircut = new TextEdit { Name = "txtHaircut" };
			dtxtPOAdate = new DateEdit { Name = "dtxtPOAdate" };
			spinage = new SpinEdit { Name = "spinage" };
			spinClientCustId = new SpinEdit { Name = "spinClientCustId" };
			dtxtLogindate = new DateEdit { Name = "dtxtLogindate" };
			ctxtEventforsmsandemail = new ComboBoxEdit { Name = "ctxtEventforsmsandemail" };
			chkincludeNRI = new CheckEdit { Name = "chkincludeNRI" };
			dtxtFinUptodate = new DateEdit { Name = "dtxtFinUptodate" };
			grvwDelMastExportr = new EvraNex { Name = "grvwDelMastExportr" };
			// View is taken from grvwDelMastExportr, which is why the view is constructed first.
			grdDelMastExport = new GridControl { Name = "grdDelMastExport", View = grvwDelMastExportr };
		}

		/// <summary>
		/// Builds the tree bottom-up: each editor is wrapped in a LayoutItem, items and bare
		/// controls are collected into groups, and smaller groups are passed into larger ones.
		/// Because CreateGroup reads its arguments at call time, every child must be assigned
		/// before the group that contains it is created. Argument order is display order.
		/// </summary>
		private void CreateLayout()
		{
			lblFirmnumber = CreateItem("lblFirmnumber", ccboFirmnumber);
			lytgFirmnumber = CreateGroup("lytgFirmnumber", nchkEntireFirmnumber, lblFirmnumber);

			lblClients = CreateItem("lblClients", ctxtstartclientcode);
			lblEntireClients = CreateGroup("lblEntireClients", nchkEntireClients, lblClients);

			// The check box and the two dealer code text boxes are added directly, without
			// LayoutItem wrappers.
			lytgrpDealerCode = CreateGroup("lytgrpDealerCode", nchkDealerCodeTemplt, txtFromDealerCode, txttoDealerCode);

			lblStartDate = CreateItem("lblStartDate", dtxtStartdate);
			lblEndDate = CreateItem("lblEndDate", dtxtEnddate);
			// Holds two check boxes followed by the start and end date items, in that order.
			lytgDateCriteria = CreateGroup("lytgDateCriteria", nchkTimeSelection, chkeditModifiedData, lblStartDate, lblEndDate);

			lblTransactionDate = CreateItem("lblTransactionDate", dtxtTransactionDate);
			layoutItem2 = CreateItem("layoutItem2", cboExchangeBooktype);
			lytExportDataFor = CreateItem("lytExportDataFor", ccboExportdatafor);
			lytSelection = CreateItem("lytSelection", cboSelectionCriteria);
			// dateSearchButton is added bare, between the transaction date item and the book type
			// lookup item.
			lytgOtherCriteria = CreateGroup("lytgOtherCriteria", lblTransactionDate, dateSearchButton, layoutItem2, lytExportDataFor, lytSelection);

			lgExchange = CreateGroup("lgExchange", chkEntireExchange, cboEntireExchange);
			lgSebiProduct = CreateGroup("lgSebiProduct", chkSebiProduct, cboSebiProduct);

			liTransDate = CreateItem("liTransDate", deTransDate);
			// A group with a single item; it exists only to give deTransDate its own group in
			// lyoutTop.
			lgTransDate = CreateGroup("lgTransDate", liTransDate);

			lblBranch = CreateItem("lblBranch", txtBranchcode);
			lgBranch = CreateGroup("lgBranch", nchkEntireBranch, lblBranch);

			layoutFlip = CreateGroup("layoutFlip", myFlipper);

			lytPrdctEnabled = CreateItem("lytPrdctEnabled", spinPrdctEnabled);
			lytBrokerID = CreateItem("lytBrokerID", spinBrokerID);
			lytProd = CreateGroup("lytProd", lytPrdctEnabled, lytBrokerID);

			lytRoleName = CreateItem("lytRoleName", spinRoleName);
			lytAccessType = CreateItem("lytAccessType", spinAccessType);
			lytInvestr = CreateGroup("lytInvestr", lytRoleName, lytAccessType);

			lytBranchId = CreateItem("lytBranchId", spinBranchId);
			lytDecimalPref = CreateItem("lytDecimalPref", spinDecimalPref);
			lgpBranchDec = CreateGroup("lgpBranchDec", lytBranchId, lytDecimalPref);

			lytClientType = CreateItem("lytClientType", spinClientType);
			lytDealerID = CreateItem("lytDealerID", spinDealerID);
			lytClientInfo = CreateGroup("lytClientInfo", lytClientType, lytDealerID);

			lytUserDefined7 = CreateItem("lytUserDefined7", spinUserDefined7);
			lytUserDefined8 = CreateItem("lytUserDefined8", spinUserDefined8);
			lytClientInfo2 = CreateGroup("lytClientInfo2", lytUserDefined7, lytUserDefined8);

			// Nests five two-item groups (lytProd, lytInvestr, lgpBranchDec, lytClientInfo,
			// lytClientInfo2), so the ten spin editors appear as five pairs inside one group.
			lytgrpUserDefined = CreateGroup("lytgrpUserDefined", lytProd, lytInvestr, lgpBranchDec, lytClientInfo, lytClientInfo2);

			lySequence = CreateItem("lySequence", ccboSequence);
			lyFreuency = CreateItem("lyFreuency", ccboFrequency);
			lgSeqFrequency = CreateGroup("lgSeqFrequency", lySequence, lyFreuency);

			lytransresetflag = CreateItem("lytransresetflag", chkAutotranpswreset);
			lyResetansflag = CreateItem("lyResetansflag", chkResetansflag);
			lgResetFlag = CreateGroup("lgResetFlag", lytransresetflag, lyResetansflag);

			liClientCategory = CreateItem("liClientCategory", spinClientCategory);
			liClientProfile = CreateItem("liClientProfile", spinClientProfile);
			liClientPrefix = CreateItem("liClientPrefix", spinClientPrefix);
			// Three spin editors, grouped so they can be placed as one unit at the head of
			// lgOtherOptions.
			lgAsianClientUserDefined = CreateGroup("lgAsianClientUserDefined", liClientCategory, liClientProfile, liClientPrefix);

			lyIgnoreTransaction = CreateItem("lyIgnoreTransaction", chkIgnoreTransaction);
			lyactive = CreateItem("lyactive", chkactive);
			lytlblversionControl = CreateItem("lytlblversionControl", cboVersionControl);
			lytlblExportCriteria = CreateItem("lytlblExportCriteria", ccboExportcriteria);
			lytLastPrice = CreateItem("lytLastPrice", ctxtLastPrice);
			lblSelectionCriteria = CreateItem("lblSelectionCriteria", cboSeleCrit);
			lytitmMapping = CreateItem("lytitmMapping", cboMapping);

			lytlblRegionBranchCriteria = CreateItem("lytlblRegionBranchCriteria", rdoRegion);
			// The two radio buttons are placed differently: rdobtnBranchRegionCriteria is added
			// bare while rdoRegion is wrapped in lytlblRegionBranchCriteria.
			lytlblBranchRegionCriteria = CreateGroup("lytlblBranchRegionCriteria", rdobtnBranchRegionCriteria, lytlblRegionBranchCriteria);

			fmlyIDSelection = CreateItem("fmlyIDSelection", cbofmlyIDSelection);
			lytMarketWatch = CreateItem("lytMarketWatch", null);
			lytfamilyAcnt = CreateItem("lytfamilyAcnt", spinFamilyAcnt);
			liProductClassification = CreateItem("liProductClassification", cboProductClassification);
			liSegment = CreateItem("liSegment", cboSegment);
			lytNCLTranDate = CreateItem("lytNCLTranDate", dtxtNCLTrandate);
			lytTranDate = CreateItem("lytTranDate", dtxtTrandate);
			lytFnDate = CreateItem("lytFnDate", dtxtFndate);
			lyHaricut = CreateItem("lyHaricut", txtHaircut);
			lytPOADate = CreateItem("lytPOADate", dtxtPOAdate);
			lblage = CreateItem("lblage", spinage);
			liClientCustId = CreateItem("liClientCustId", spinClientCustId);
			lytloginDate = CreateItem("lytloginDate", dtxtLogindate);
			lyEventforsmsandemail = CreateItem("lyEventforsmsandemail", ctxtEventforsmsandemail);
			lyincludeNRI = CreateItem("lyincludeNRI", chkincludeNRI);
			lytFinuptoDate = CreateItem("lytFinuptoDate", dtxtFinUptodate);

			// Mixes one nested group, many LayoutItems and three bare check boxes
			// (chkIgnoreProvider, chkAdhocMar, chkcashcomcombined); they appear in the order
			// listed.
			lgOtherOptions = CreateGroup("lgOtherOptions",
				lgAsianClientUserDefined, lyIgnoreTransaction, lyactive, lytlblversionControl, lytlblExportCriteria,
				lytLastPrice, lblSelectionCriteria, lytitmMapping, chkIgnoreProvider, chkAdhocMar, chkcashcomcombined,
				lytlblBranchRegionCriteria, fmlyIDSelection, lytMarketWatch, lytfamilyAcnt, liProductClassification,
				liSegment, lytNCLTranDate, lytTranDate, lytFnDate, lyHaricut, lytPOADate, lblage, liClientCustId,
				lytloginDate, lyEventforsmsandemail, lyincludeNRI, lytFinuptoDate);

			// Outermost criteria group; its children are listed top-level groups plus navCrud, and
			// every group built above ends up either here, inside one of these, or in lyoutGrid.
			lyoutTop = CreateGroup("lyoutTop",
				lytgFirmnumber, lblEntireClients, lytgrpDealerCode, lytgDateCriteria, lytgOtherCriteria,
				lgExchange, lgSebiProduct, lgTransDate, lgBranch, navCrud, layoutFlip, lytgrpUserDefined,
				lgSeqFrequency, lgResetFlag, lgOtherOptions);

			// Keeps the grid in its own group so it stays separate from the criteria area.
			lyoutGrid = CreateGroup("lyoutGrid", grdDelMastExport);

			// Vertical orientation makes the order of the two Add calls below the on-screen order:
			// criteria first, grid second.
			LayoutRoot = new LayoutControl { Name = "LayoutRoot", Orientation = Orientation.Vertical };
			LayoutRoot.Children.Add(lyoutTop);
			LayoutRoot.Children.Add(lyoutGrid);
		}

		/// <summary>
		/// Subscribes the class's handler methods to editor events. Most check boxes get a Checked
		/// and Unchecked pair, so both directions of a toggle are handled.
		/// </summary>
		private void AttachEventHandlers()
		{
			nchkEntireFirmnumber.Checked += nchkEntireFirmnumber_Checked;
			nchkEntireFirmnumber.Unchecked += nchkEntireFirmnumber_Unchecked;
			ccboFirmnumber.KeyDown += ccboFirmnumber_KeyDown;
			nchkEntireClients.Checked += nchkEntireClients_Checked;
			nchkEntireClients.Unchecked += nchkEntireClients_Unchecked;
			// This check box is handled through Loaded and EditValueChanged instead of the Checked
			// and Unchecked pair the others use.
			nchkDealerCodeTemplt.Loaded += nchkDealerCodeTemplt_Loaded;
			nchkDealerCodeTemplt.EditValueChanged += nchkDealerCodeTemplt_EditValueChanged;
			nchkTimeSelection.Checked += nchkTimeSelection_Checked;
			nchkTimeSelection.Unchecked += nchkTimeSelection_Unchecked;
			// Subscribes Loaded in addition to Checked and Unchecked, so this check box gets a
			// handler call once it is loaded as well as on each toggle.
			chkeditModifiedData.Loaded += chkeditModifiedData_Loaded;
			chkeditModifiedData.Checked += chkeditModifiedData_Checked;
			chkeditModifiedData.Unchecked += chkeditModifiedData_Unchecked;
			dateSearchButton.Click += DateSearchClick_Click;
			cboExchangeBooktype.PopupClosed += cboExchangeBooktype_PopupClosed;
			chkEntireExchange.Checked += chkEntireExchange_Checked;
			chkEntireExchange.Unchecked += chkEntireExchange_Unchecked;
			nchkEntireBranch.Checked += nchkEntireBranch_Checked;
			nchkEntireBranch.Unchecked += nchkEntireBranch_Unchecked;
			// cboVersionControl uses generically named handlers, combo_KeyDown and
			// combo_LostFocus, rather than handlers named after the control.
			cboVersionControl.KeyDown += combo_KeyDown;
			cboVersionControl.LostFocus += combo_LostFocus;
		}

		/// <summary>
		/// Makes a named LayoutGroup and adds children in argument order; with no arguments the
		/// group is returned empty. A WPF element can have only one parent, and CreateLayout passes
		/// each element to exactly one group.
		/// </summary>
		private static LayoutGroup CreateGroup(string name, params UIElement[] children)
		{
			var group = new LayoutGroup { Name = name };
			foreach (var child in children)
			{
				group.Children.Add(child);
			}
			return group;
		}

		/// <summary>
		/// Wraps a single piece of content in a named LayoutItem so it can be placed in a group;
		/// content is stored as given.
		/// </summary>
		private static LayoutItem CreateItem(string name, object content)
		{
			return new LayoutItem { Name = name, Content = content };
		}

		/// <summary>
		/// Small nested type holding one string, ComboValue.
		/// </summary>
		public class SelectCrit
		{
			public string ComboValue { get; set; }
		}
	}
}
