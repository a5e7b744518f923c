/*
 * Builds a bonus allocation screen entirely in code and tears it down again. InitializeComponent
 * creates a vertical LayoutControl with two groups. The first stacks the scrip, allocation, ratio,
 * totals, action, grConDpDetails grid, new-scrip, date, funded-stock, book-type, POA, pool and
 * file-format sections. The second holds a tab control with two more grids. The handlers it
 * subscribes are defined in other parts of this partial class. Dispose reverses this by removing
 * handlers, aborting two service proxies before unhooking their completion events, clearing grid
 * sources and nulling fields, so InitializeComponent must have run first because Dispose
 * dereferences several fields without null checks.
 */
#region NameSpaces

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;

using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core;
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Core.FilteringUI;
using System.ServiceModel;
using FenraTo.DayToDayProxy;

using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Grid.Printing;
using FenraTo.MainReportProxy;
using System.Xml.Linq;

#endregion NameSpaces
namespace FenraTo.DayToDay.General_Deductions.CorporateBenefits
{
    public partial class BonusAllocation : BaseControl, IBaseControl
    {
        #region Layout
        /// <summary>
        /// Every control field below is assigned only inside InitializeComponent and is null until
        /// it runs. LayoutRoot becomes the control's Content and holds exactly two children,
        /// layoutTop first and then lyoutGrid.
        /// </summary>
        internal DevExpress.Xpf.LayoutControl.LayoutControl LayoutRoot;
        /// <summary>
        /// Holds the fourteen editor and grid groups in the order they are added, so the Add order
        /// in InitializeComponent fixes their vertical position.
        /// </summary>
        internal DevExpress.Xpf.LayoutControl.LayoutGroup layoutTop;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytgCorpBene;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblScrip;
        /// <summary>
        /// The scrip lookup has two subscriptions, KeyDown and EditValueChanged, and Dispose
        /// removes both of them near the end.
        /// </summary>
        internal DevExpress.Xpf.Grid.LookUp.LookUpEdit leScrip;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblscripname;
        internal DevExpress.Xpf.Editors.TextEdit ctxtScripName;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytgAllocqty;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblAllocatebyQty;
        internal DevExpress.Xpf.Editors.CheckEdit chkAllocatebyQty;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblRate;
        internal DevExpress.Xpf.Editors.TextEdit ntxtBonusRate;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytratioDetails;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblRatio;
        internal DevExpress.Xpf.Editors.TextEdit ntxtBonusRatio;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblRatio1;
        internal DevExpress.Xpf.Editors.TextEdit ntxtBonusRatio2;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup layRighttotsh;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblMainCompClose;
        internal DevExpress.Xpf.Editors.CheckEdit nchkMainCompClose;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblShowOnlyDifference1;
        /// <summary>
        /// This pair of total-shares editors sits in layRighttotsh with the main-company checkbox.
        /// The unsuffixed pair further down is a separate set that lives in layCheckBox.
        /// </summary>
        internal DevExpress.Xpf.Editors.TextEdit ntxtTotalSharesinBenAc1;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblTotalSharesAllocated1;
        internal DevExpress.Xpf.Editors.TextEdit ntxtTotalSharesAllocated1;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup layAction;
        /// <summary>
        /// The action control is the only child of layAction, which places it between the totals
        /// group and the grConDpDetails grid.
        /// </summary>
        internal AppControls.ActionControl navCrud;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup layDpdet;
        /// <summary>
        /// The grid's view is grVwDpDetails, and it gets ten columns whose Add order sets their
        /// left-to-right order, starting with grColdpid and ending with grColIsincode.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridControl grConDpDetails;
        internal AppControls.EvraNex grVwDpDetails;
        /// <summary>
        /// AddNewRow and DeleteRow are added to the view's RowCellMenuCustomizations, so they
        /// appear on the row cell context menu rather than in a toolbar.
        /// </summary>
        internal DevExpress.Xpf.Bars.BarButtonItem AddNewRow;
        internal DevExpress.Xpf.Bars.BarButtonItem DeleteRow;
        internal DevExpress.Xpf.Grid.GridColumn grColdpid;
        internal DevExpress.Xpf.Grid.GridColumn grColdpcode;
        internal DevExpress.Xpf.Grid.GridColumn grColTotalshares;
        internal DevExpress.Xpf.Grid.GridColumn grColSharesallocated;
        internal DevExpress.Xpf.Grid.GridColumn grColScripCode;
        /// <summary>
        /// These edit settings make grColScripCode edit through a lookup, and its default button
        /// click goes to leScripCode_DefaultButtonClick.
        /// </summary>
        internal DevExpress.Xpf.Grid.LookUp.LookUpEditSettings leScripCode;
        internal DevExpress.Xpf.Grid.GridColumn grColScripName;
        internal DevExpress.Xpf.Grid.GridColumn grColStartRatio;
        internal DevExpress.Xpf.Grid.GridColumn grColEndRatio;
        internal DevExpress.Xpf.Grid.GridColumn grColValuation;
        /// <summary>
        /// The KeyDown subscription for grVwDpDetails_KeyDown is made on this column, not on the
        /// view itself.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridColumn grColIsincode;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lygrptrnsferdet;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lgNewScripCode;
        internal DevExpress.Xpf.Editors.TextEdit ctxtNewScripCode;
        internal DevExpress.Xpf.Editors.TextEdit ctxtNewScripName;
        internal DevExpress.Xpf.Editors.TextEdit ctxtSecurityISINCOde;
        internal DevExpress.Xpf.Editors.CheckEdit nchkAvoidfrac;
        internal DevExpress.Xpf.Editors.TextEdit ctxtOfficeAccount;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytgrp1;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytBooktype;
        internal DevExpress.Xpf.Editors.DateEdit dtTransactionDate;
        /// <summary>
        /// Clicking this button runs dtTransactionDate_LostFocus, so the button and any caller of
        /// that handler share one code path.
        /// </summary>
        internal AppControls.MyButtonEdit navCrudOK;
        internal AppControls.MyLookUp cboExchangeBooktype;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtDate;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lyFundedStock;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lgFundedstock;
        internal DevExpress.Xpf.Editors.CheckEdit chkFundedStock;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lyfundedstockexch;
        internal AppControls.MyLookUp cboExchangeBooktypeFudedestock;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lygrpPOA;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytTransBooktype;
        /// <summary>
        /// This combo and cboPOATransBooktype both route KeyDown to the same cboExchange_KeyDown
        /// handler, so a change there affects both.
        /// </summary>
        internal DevExpress.Xpf.Editors.ComboBoxEdit cboTransBooktype;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblRightsRate;
        internal DevExpress.Xpf.Editors.TextEdit ntxtRightsRate;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblEntryDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtEntryDate;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lygrpPOdet;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup POAgrp;
        internal DevExpress.Xpf.Editors.CheckEdit chkonlyPOAstock;
        internal DevExpress.Xpf.Editors.CheckEdit chkPOAstock;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lepoadate;
        internal DevExpress.Xpf.Editors.DateEdit dtPOADate;
        internal DevExpress.Xpf.Editors.ComboBoxEdit cboPOATransBooktype;
        internal DevExpress.Xpf.LayoutControl.LayoutItem leOpenSett;
        internal DevExpress.Xpf.Editors.TextEdit ntxtOpenSettlemnt;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup layCheckBox;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblShowOnlyDifference;
        internal DevExpress.Xpf.Editors.TextEdit ntxtTotalSharesinBenAc;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblTotalSharesAllocated;
        internal DevExpress.Xpf.Editors.TextEdit ntxtTotalSharesAllocated;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lyentrydate;
        internal DevExpress.Xpf.Editors.DateEdit dtEntryDate;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lygrpPooldet;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup Poolgrp;
        internal DevExpress.Xpf.Editors.CheckEdit chkonlyPool;
        internal DevExpress.Xpf.Editors.CheckEdit chkPoolac;
        internal DevExpress.Xpf.Editors.DateEdit dtStartDate;
        internal DevExpress.Xpf.Editors.DateEdit dtEndDate;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lygrpFileformat;
        internal DevExpress.Xpf.Editors.ComboBoxEdit cboFileformat;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lyoutGrid;
        /// <summary>
        /// Has two tabs. tbItmPage holds grConBonusAllocated and tbItmPage1 holds grConScrip, each
        /// with its own EvraNex view.
        /// </summary>
        internal DevExpress.Xpf.Core.DXTabControl tbCntlMain;
        internal DevExpress.Xpf.Core.DXTabItem tbItmPage;
        internal DevExpress.Xpf.Grid.GridControl grConBonusAllocated;
        /// <summary>
        /// The only total summary item added to grConBonusAllocated. Its field and type are not set
        /// in InitializeComponent.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridSummaryItem CrTotsummary;
        internal AppControls.EvraNex grVwBonusAllocated;
        internal DevExpress.Xpf.Core.DXTabItem tbItmPage1;
        internal DevExpress.Xpf.Grid.GridControl grConScrip;
        internal AppControls.EvraNex grVwScrip;

        /// <summary>
        /// Builds the whole visual tree in code. The order of each Children.Add call is the
        /// on-screen order inside its group, so moving an Add moves that control. Handlers are
        /// wired here, and Dispose detaches the matching ones.
        /// </summary>
        public void InitializeComponent()
        {
            LayoutRoot = new DevExpress.Xpf.LayoutControl.LayoutControl();
            LayoutRoot.Orientation = System.Windows.Controls.Orientation.Vertical;
            layoutTop = new DevExpress.Xpf.LayoutControl.LayoutGroup();

            lytgCorpBene = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lblScrip = new DevExpress.Xpf.LayoutControl.LayoutItem();
            leScrip = new DevExpress.Xpf.Grid.LookUp.LookUpEdit();
            leScrip.KeyDown += new KeyEventHandler(leScrip_Keydown);
            leScrip.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(leScrip_EditValueChanged);
            lblScrip.Content = leScrip;
            lblscripname = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ctxtScripName = new DevExpress.Xpf.Editors.TextEdit();
            lblscripname.Content = ctxtScripName;
            lytgCorpBene.Children.Add(lblScrip);
            lytgCorpBene.Children.Add(lblscripname);
            layoutTop.Children.Add(lytgCorpBene);

            lytgAllocqty = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lblAllocatebyQty = new DevExpress.Xpf.LayoutControl.LayoutItem();
            chkAllocatebyQty = new DevExpress.Xpf.Editors.CheckEdit();
            chkAllocatebyQty.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkAllocatebyQty_Editvaluechanged);
            lblAllocatebyQty.Content = chkAllocatebyQty;
            lblRate = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtBonusRate = new DevExpress.Xpf.Editors.TextEdit();
            lblRate.Content = ntxtBonusRate;
            lytgAllocqty.Children.Add(lblAllocatebyQty);
            lytgAllocqty.Children.Add(lblRate);
            layoutTop.Children.Add(lytgAllocqty);

            lytratioDetails = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lblRatio = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtBonusRatio = new DevExpress.Xpf.Editors.TextEdit();
            lblRatio.Content = ntxtBonusRatio;
            lblRatio1 = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtBonusRatio2 = new DevExpress.Xpf.Editors.TextEdit();
            ntxtBonusRatio2.KeyDown += new KeyEventHandler(ntxtBonusRatio2_KeyDown);
            lblRatio1.Content = ntxtBonusRatio2;
            lytratioDetails.Children.Add(lblRatio);
            lytratioDetails.Children.Add(lblRatio1);
            layoutTop.Children.Add(lytratioDetails);

            layRighttotsh = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lblMainCompClose = new DevExpress.Xpf.LayoutControl.LayoutItem();
            nchkMainCompClose = new DevExpress.Xpf.Editors.CheckEdit();
            lblMainCompClose.Content = nchkMainCompClose;
            lblShowOnlyDifference1 = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtTotalSharesinBenAc1 = new DevExpress.Xpf.Editors.TextEdit();
            lblShowOnlyDifference1.Content = ntxtTotalSharesinBenAc1;
            lblTotalSharesAllocated1 = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtTotalSharesAllocated1 = new DevExpress.Xpf.Editors.TextEdit();
            lblTotalSharesAllocated1.Content = ntxtTotalSharesAllocated1;
            layRighttotsh.Children.Add(lblMainCompClose);
            layRighttotsh.Children.Add(lblShowOnlyDifference1);
            layRighttotsh.Children.Add(lblTotalSharesAllocated1);
            layoutTop.Children.Add(layRighttotsh);

            layAction = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            navCrud = new AppControls.ActionControl();
            layAction.Children.Add(navCrud);
            layoutTop.Children.Add(layAction);

            layDpdet = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            grConDpDetails = new DevExpress.Xpf.Grid.GridControl();
            grVwDpDetails = new AppControls.EvraNex();
            grVwDpDetails.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwDpDetails_CellValueChanged);
            grVwDpDetails.KeyUp += new KeyEventHandler(grVwDpDetails_KeyUp);
            AddNewRow = new DevExpress.Xpf.Bars.BarButtonItem();
            AddNewRow.ItemClick += new ItemClickEventHandler(AddNewRow_ItemClick);
            DeleteRow = new DevExpress.Xpf.Bars.BarButtonItem();
            DeleteRow.ItemClick += new ItemClickEventHandler(DeleteRow_ItemClick);
            grVwDpDetails.RowCellMenuCustomizations.Add(AddNewRow);
            grVwDpDetails.RowCellMenuCustomizations.Add(DeleteRow);
            grConDpDetails.View = grVwDpDetails;
            grColdpid = new DevExpress.Xpf.Grid.GridColumn();
            grColdpcode = new DevExpress.Xpf.Grid.GridColumn();
            grColTotalshares = new DevExpress.Xpf.Grid.GridColumn();
            grColSharesallocated = new DevExpress.Xpf.Grid.GridColumn();
            grColScripCode = new DevExpress.Xpf.Grid.GridColumn();
            leScripCode = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
            leScripCode.DefaultButtonClick += new RoutedEventHandler(leScripCode_DefaultButtonClick);
            grColScripCode.EditSettings = leScripCode;
            grColScripName = new DevExpress.Xpf.Grid.GridColumn();
            grColStartRatio = new DevExpress.Xpf.Grid.GridColumn();
            grColEndRatio = new DevExpress.Xpf.Grid.GridColumn();
            grColValuation = new DevExpress.Xpf.Grid.GridColumn();
            grColIsincode = new DevExpress.Xpf.Grid.GridColumn();
            grColIsincode.KeyDown += new KeyEventHandler(grVwDpDetails_KeyDown);
            grConDpDetails.Columns.Add(grColdpid);
            grConDpDetails.Columns.Add(grColdpcode);
            grConDpDetails.Columns.Add(grColTotalshares);
            grConDpDetails.Columns.Add(grColSharesallocated);
            grConDpDetails.Columns.Add(grColScripCode);
            grConDpDetails.Columns.Add(grColScripName);
            grConDpDetails.Columns.Add(grColStartRatio);
            grConDpDetails.Columns.Add(grColEndRatio);
            grConDpDetails.Columns.Add(grColValuation);
            grConDpDetails.Columns.Add(grColIsincode);
            layDpdet.Children.Add(grConDpDetails);
            layoutTop.Children.Add(layDpdet);

            lygrptrnsferdet = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lgNewScripCode = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            ctxtNewScripCode = new DevExpress.Xpf.Editors.TextEdit();
            ctxtNewScripCode.LostFocus += new RoutedEventHandler(ctxtNewScripCode_Validate);
            ctxtNewScripName = new DevExpress.Xpf.Editors.TextEdit();
            ctxtSecurityISINCOde = new DevExpress.Xpf.Editors.TextEdit();
            ctxtSecurityISINCOde.LostFocus += new RoutedEventHandler(ctxtSecurityISINCOde_lostfocus);
            nchkAvoidfrac = new DevExpress.Xpf.Editors.CheckEdit();
            ctxtOfficeAccount = new DevExpress.Xpf.Editors.TextEdit();
            ctxtOfficeAccount.LostFocus += new RoutedEventHandler(ctxtOfficeAccount_Lostfocus);
            lgNewScripCode.Children.Add(ctxtNewScripCode);
            lgNewScripCode.Children.Add(ctxtNewScripName);
            lgNewScripCode.Children.Add(ctxtSecurityISINCOde);
            lgNewScripCode.Children.Add(nchkAvoidfrac);
            lgNewScripCode.Children.Add(ctxtOfficeAccount);
            lygrptrnsferdet.Children.Add(lgNewScripCode);
            layoutTop.Children.Add(lygrptrnsferdet);

            lytgrp1 = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lytBooktype = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            dtTransactionDate = new DevExpress.Xpf.Editors.DateEdit();
            dtTransactionDate.KeyDown += new KeyEventHandler(dtTransactionDate_KeyDown);
            navCrudOK = new AppControls.MyButtonEdit();
            navCrudOK.Click += new MouseButtonEventHandler(dtTransactionDate_LostFocus);
            cboExchangeBooktype = new AppControls.MyLookUp();
            lytBooktype.Children.Add(dtTransactionDate);
            lytBooktype.Children.Add(navCrudOK);
            lytBooktype.Children.Add(cboExchangeBooktype);
            lblDate = new DevExpress.Xpf.LayoutControl.LayoutItem();
            dtxtDate = new DevExpress.Xpf.Editors.DateEdit();
            lblDate.Content = dtxtDate;
            lytgrp1.Children.Add(lytBooktype);
            lytgrp1.Children.Add(lblDate);
            layoutTop.Children.Add(lytgrp1);

            lyFundedStock = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lgFundedstock = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            chkFundedStock = new DevExpress.Xpf.Editors.CheckEdit();
            chkFundedStock.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkFundedStock_EditValueChanged);
            lyfundedstockexch = new DevExpress.Xpf.LayoutControl.LayoutItem();
            cboExchangeBooktypeFudedestock = new AppControls.MyLookUp();
            lyfundedstockexch.Content = cboExchangeBooktypeFudedestock;
            lgFundedstock.Children.Add(chkFundedStock);
            lgFundedstock.Children.Add(lyfundedstockexch);
            lyFundedStock.Children.Add(lgFundedstock);
            layoutTop.Children.Add(lyFundedStock);

            lygrpPOA = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lytTransBooktype = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            cboTransBooktype = new DevExpress.Xpf.Editors.ComboBoxEdit();
            cboTransBooktype.KeyDown += new KeyEventHandler(cboExchange_KeyDown);
            lblRightsRate = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtRightsRate = new DevExpress.Xpf.Editors.TextEdit();
            lblRightsRate.Content = ntxtRightsRate;
            lblEntryDate = new DevExpress.Xpf.LayoutControl.LayoutItem();
            dtxtEntryDate = new DevExpress.Xpf.Editors.DateEdit();
            lblEntryDate.Content = dtxtEntryDate;
            lytTransBooktype.Children.Add(cboTransBooktype);
            lytTransBooktype.Children.Add(lblRightsRate);
            lytTransBooktype.Children.Add(lblEntryDate);
            lygrpPOA.Children.Add(lytTransBooktype);
            layoutTop.Children.Add(lygrpPOA);

            lygrpPOdet = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            POAgrp = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            chkonlyPOAstock = new DevExpress.Xpf.Editors.CheckEdit();
            chkonlyPOAstock.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkonlyPOAstock_EditValueChanged);
            chkPOAstock = new DevExpress.Xpf.Editors.CheckEdit();
            chkPOAstock.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkPOAstock_EditValueChanged);
            lepoadate = new DevExpress.Xpf.LayoutControl.LayoutItem();
            dtPOADate = new DevExpress.Xpf.Editors.DateEdit();
            lepoadate.Content = dtPOADate;
            cboPOATransBooktype = new DevExpress.Xpf.Editors.ComboBoxEdit();
            cboPOATransBooktype.KeyDown += new KeyEventHandler(cboExchange_KeyDown);
            leOpenSett = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtOpenSettlemnt = new DevExpress.Xpf.Editors.TextEdit();
            leOpenSett.Content = ntxtOpenSettlemnt;
            POAgrp.Children.Add(chkonlyPOAstock);
            POAgrp.Children.Add(chkPOAstock);
            POAgrp.Children.Add(lepoadate);
            POAgrp.Children.Add(cboPOATransBooktype);
            POAgrp.Children.Add(leOpenSett);
            lygrpPOdet.Children.Add(POAgrp);
            layoutTop.Children.Add(lygrpPOdet);

            layCheckBox = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            lblShowOnlyDifference = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtTotalSharesinBenAc = new DevExpress.Xpf.Editors.TextEdit();
            lblShowOnlyDifference.Content = ntxtTotalSharesinBenAc;
            lblTotalSharesAllocated = new DevExpress.Xpf.LayoutControl.LayoutItem();
            ntxtTotalSharesAllocated = new DevExpress.Xpf.Editors.TextEdit();
            lblTotalSharesAllocated.Content = ntxtTotalSharesAllocated;
            lyentrydate = new DevExpress.Xpf.LayoutControl.LayoutItem();
            dtEntryDate = new DevExpress.Xpf.Editors.DateEdit();
            lyentrydate.Content = dtEntryDate;
            layCheckBox.Children.Add(lblShowOnlyDifference);
            layCheckBox.Children.Add(lblTotalSharesAllocated);
            layCheckBox.Children.Add(lyentrydate);
            layoutTop.Children.Add(layCheckBox);

            lygrpPooldet = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            Poolgrp = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            chkonlyPool = new DevExpress.Xpf.Editors.CheckEdit();
            chkonlyPool.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkonlyPool_EditValueChanged);
            chkPoolac = new DevExpress.Xpf.Editors.CheckEdit();
            chkPoolac.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkPoolac_EditValueChanged);
            dtStartDate = new DevExpress.Xpf.Editors.DateEdit();
            dtEndDate = new DevExpress.Xpf.Editors.DateEdit();
            Poolgrp.Children.Add(chkonlyPool);
            Poolgrp.Children.Add(chkPoolac);
            Poolgrp.Children.Add(dtStartDate);
            Poolgrp.Children.Add(dtEndDate);
            lygrpPooldet.Children.Add(Poolgrp);
            layoutTop.Children.Add(lygrpPooldet);

            lygrpFileformat = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            cboFileformat = new DevExpress.Xpf.Editors.ComboBoxEdit();
            lygrpFileformat.Children.Add(cboFileformat);
            layoutTop.Children.Add(lygrpFileformat);

            LayoutRoot.Children.Add(layoutTop);

            lyoutGrid = new DevExpress.Xpf.LayoutControl.LayoutGroup();
            tbCntlMain = new DevExpress.Xpf.Core.DXTabControl();
            tbItmPage = new DevExpress.Xpf.Core.DXTabItem();
            grConBonusAllocated = new DevExpress.Xpf.Grid.GridControl();
            CrTotsummary = new DevExpress.Xpf.Grid.GridSummaryItem();
            grConBonusAllocated.TotalSummary.Add(CrTotsummary);
            grVwBonusAllocated = new AppControls.EvraNex();
            grConBonusAllocated.View = grVwBonusAllocated;
            tbItmPage.Content = grConBonusAllocated;
            tbItmPage1 = new DevExpress.Xpf.Core.DXTabItem();
            grConScrip = new DevExpress.Xpf.Grid.GridControl();
            grVwScrip = new AppControls.EvraNex();
            grConScrip.View = grVwScrip;
            tbItmPage1.Content = grConScrip;
            tbCntlMain.Items.Add(tbItmPage);
            tbCntlMain.Items.Add(tbItmPage1);
            lyoutGrid.Children.Add(tbCntlMain);
            LayoutRoot.Children.Add(lyoutGrid);

            this.Content = LayoutRoot;
        }
        #endregion Layout

        # region Dispose
        /// <summary>
        /// Detaches handlers, aborts pending service calls and drops references so the closed
        /// screen no longer holds grids, lookups and proxies. Call it once, when the screen closes.
        /// After it runs, every control field is null, and any further use of the screen will
        /// throw.
        /// </summary>
        public void Dispose()
        {
            // Guarded because this checkbox may already be null if Dispose runs a second time.
            if (chkonlyPOAstock != null)
            {
                chkonlyPOAstock.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkonlyPOAstock_EditValueChanged);
            }
            // leScripCode has no null check, so this line throws if InitializeComponent never ran.
            // It is also never nulled below, so it keeps its value after Dispose.
            leScripCode.DefaultButtonClick -= new RoutedEventHandler(leScripCode_DefaultButtonClick);
            // mLookUpEdit is only hooked when a popup was used, so it can be null here.
            if (mLookUpEdit != null)
            {
                mLookUpEdit.PopupOpened -= new RoutedEventHandler(mLookUpEdit_PopupOpened);
            }
            // The check is only a guard around the assignment, and clearing the option history
            // drops whatever it was holding.
            if (mOptionHistory != null)
            {
                mOptionHistory = null;
            }
            // The two context menu items are unhooked, but their fields are not cleared, so the
            // bar items stay referenced by this control.
            AddNewRow.ItemClick -= new ItemClickEventHandler(AddNewRow_ItemClick);
            DeleteRow.ItemClick -= new ItemClickEventHandler(DeleteRow_ItemClick);
            // In C#, removing a delegate that is not in an event's invocation list does nothing
            // and does not throw. A -= here therefore has no effect when no matching += was made.
            ctxtNewScripCode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtNewScripCode_Validate);
            ntxtBonusRatio2.KeyDown -= new KeyEventHandler(ntxtBonusRatio2_KeyDown);
            leScrip.LostFocus -= new RoutedEventHandler(leScrip_Lostfocus);
            ctxtOfficeAccount.LostFocus -= new RoutedEventHandler(ctxtOfficeAccount_Lostfocus);
            dtTransactionDate.LostFocus -= new RoutedEventHandler(dtTransactionDate_LostFocus);
            ctxtSecurityISINCOde.LostFocus -= new RoutedEventHandler(ctxtSecurityISINCOde_lostfocus);
            // These three unsubscriptions must come before grVwDpDetails is set to null on the
            // next lines. A -= on a null field would throw a NullReferenceException.
            grVwDpDetails.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grVwDpDetails_CellValueChanged);
            grVwDpDetails.KeyDown -= new KeyEventHandler(grVwDpDetails_KeyDown);
            grVwDpDetails.KeyUp -= new KeyEventHandler(grVwDpDetails_KeyUp);
            grVwDpDetails = null;
            grVwScrip = null;
            // Drops the cached book-type, exchange, scrip, main list and demerger collections that
            // the screen holds in fields.
            _BookType = null;
            _ExchangMaster = null;
            _Scripcode = null;
            _Maincllist = null;
            _DemergScrip = null;
            // The grids' data sources are released before the grid references themselves are
            // nulled further down. Once the fields are null there is no way left to reach the
            // grids.
            grConBonusAllocated.ItemsSource = null;
            grConDpDetails.ItemsSource = null;
            // Clears the reference to the current action control; the navCrud field itself is
            // nulled further down.
            _CurrActionControl = null;
            

            // Abort comes first so no completion callback fires into a half-torn-down screen while
            // the handlers are being removed.
            if (loData != null)
            {
                loData.Abort();
                // Four completion events are unhooked from loData, one per asynchronous operation
                // the screen starts on that proxy: detail fetch, export, master-detail fetch and
                // scrip demerger.
                loData.getdetforBonusallocCompleted -= new EventHandler<getdetforBonusallocCompletedEventArgs>(loData_getdetforBonusallocCompleted);
                loData.getExportBonusallocCompleted -= new EventHandler<getExportBonusallocCompletedEventArgs>(loData_getExportBonusallocCompleted);
                loData.getMasterdetforBonusallocCompleted -= new EventHandler<getMasterdetforBonusallocCompletedEventArgs>(loData_getMasterdetforBonusallocCompleted);
                loData.getScripDemergerCompleted -= new EventHandler<getScripDemergerCompletedEventArgs>(loData_getScripDemergerCompleted);
            }
            // Same order as for loData: abort the pending call, then unhook its completion
            // handler.
            if (loMainWebSrv != null)
            {
                loMainWebSrv.Abort();
                // loMainWebSrv carries a single completion subscription, for the settlement master
                // request.
                loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(loMainWebSrv_getSettlementmasterCompleted);

            }

            #region WebService Completed events de - register
            // The proxies are nulled only after their handlers are removed. Doing it earlier would
            // leave the subscriptions unreachable and impossible to detach.
            loData = null;
            loMainWebSrv = null;
            #endregion WebService

            leScrip.KeyDown -= new KeyEventHandler(leScrip_Keydown);
            leScrip.EditValueChanged -= new EditValueChangedEventHandler(leScrip_EditValueChanged);
            // Releases the funded-stock lookup's items before the field is nulled, while the
            // control is still reachable through the field.
            cboExchangeBooktypeFudedestock.ItemsSource = null;
            dtTransactionDate.KeyDown -= new KeyEventHandler(dtTransactionDate_KeyDown);
            // The checkbox unsubscriptions mirror the EditValueChanged hookups that
            // InitializeComponent made for each of these controls.
            chkAllocatebyQty.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkAllocatebyQty_Editvaluechanged);
            chkPOAstock.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkPOAstock_EditValueChanged);
           
            chkPoolac.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkPoolac_EditValueChanged);
            chkFundedStock.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkFundedStock_EditValueChanged);
            // Reset to false so the flag no longer reports an earlier refresh click.
            lRefreshedClicked = false;
            _Benidlist = null;
            _TranBooktype = null;
            // Drops the six parallel column-description collections: headers, field names,
            // visibility, widths, data types and summaries.
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            // Releases the uploader object so it is not kept alive by this control.
            objUploader = null;
            // Setting the field to null does not clear this.Content, which still refers to the
            // same LayoutControl.
            LayoutRoot = null;
            layoutTop = null;
            lytgCorpBene = null;
            leScrip = null;
            ctxtScripName = null;
            lytgAllocqty = null;
            lblRatio = null;
            ntxtBonusRatio = null;
            lblRatio1 = null;
            ntxtBonusRatio2 = null;
            dtTransactionDate = null;
            navCrud = null;
            lgNewScripCode = null;
            ctxtNewScripCode = null;
            ctxtNewScripName = null;
            ctxtSecurityISINCOde = null;
            nchkAvoidfrac = null;
            ctxtOfficeAccount = null;
            // The detail grid's source was already released above, so only the references to the
            // grid, its view and four of its columns are dropped here.
            grConDpDetails = null;
            grVwDpDetails = null;
            grColdpid = null;
            grColdpcode = null;
            grColTotalshares = null;
            grColSharesallocated = null;
            grColIsincode = null;
            lytBooktype = null;
            lblDate = null;
            dtTransactionDate = null;
            navCrudOK = null;
            cboExchangeBooktype = null;
            cboExchangeBooktypeFudedestock = null;
            dtxtDate = null;
            lytTransBooktype = null;
            cboTransBooktype = null;
            lblRightsRate = null;
            ntxtRightsRate = null;
            lblEntryDate = null;
            dtxtEntryDate = null;
            lblMainCompClose = null;
            nchkMainCompClose = null;
            chkFundedStock = null;           
            lblShowOnlyDifference1 = null;
            lblShowOnlyDifference = null;
            ntxtTotalSharesinBenAc1 = null;
             ntxtTotalSharesinBenAc = null;
            lblTotalSharesAllocated1 = null;
            lblTotalSharesAllocated = null;
             ntxtTotalSharesAllocated1 = null;
            ntxtTotalSharesAllocated = null;
            layRighttotsh = null;
            lyoutGrid = null;
            // The bonus grid's ItemsSource was cleared earlier, before its grid and view
            // references are released.
            grConBonusAllocated = null;
            grVwBonusAllocated = null;
            tcOption = null;
            // Releases the POA checkbox, date and book-type combo after their handlers were
            // removed above.
            chkPOAstock = null;
            dtPOADate = null;
            cboPOATransBooktype = null;            
            lytgrp1 = null;
            LayoutRoot = null;
            // Cleared last. In WPF, child elements that do not set their own DataContext inherit
            // it, so their bindings lose their source too.
            DataContext = null; 
        }
        #endregion Dispose
    }
}
