/*
 * Builds, in code, a filter panel, a result grid and a separate window of report output options,
 * and keeps every control in a field. InitializeComponent creates each control, wires its events
 * to handlers defined elsewhere in the class, and nests controls in layout groups. The root grid
 * puts the filter layout in an auto-sized top row and the result grid in a second row that takes
 * the remaining height.
 */
using System.Collections.Generic;
using AppControls;
using Model;
using System.Windows;
using System.Windows.Media;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using System.Collections;

namespace FenraTo.QueryData.BrokerageDetails
{
    /// <summary>
    /// Interaction logic for ClientWiseBrokerage.xaml
    /// </summary>
    public partial class ClientWiseBrokerage : BaseControl
    {
        /// <summary>
        /// These fields stay null until InitializeComponent assigns them, so nothing may touch them
        /// before it runs.
        /// </summary>
        internal LayoutControl lyoutCtrl;
        /// <summary>
        /// lyoutgrp holds, in order, lyoutgr1, the product, zone and branch groups, BtnBasic and
        /// the sub broker group.
        /// </summary>
        internal LayoutGroup lyoutgrp;
        /// <summary>
        /// lyoutgr1 holds report level, exchange, book type and the two settlement spin edits; the
        /// spin edits get no event handlers.
        /// </summary>
        internal LayoutGroup lyoutgr1;
        internal LayoutItem lytReport;
        internal ComboBoxEdit cbcReportLevel;
        internal LayoutItem lblExch;
        internal CheckEdit chkEntireExch;
        internal ComboBoxEdit cbcExchange;
        /// <summary>
        /// Unlike the other "entire" check boxes, chkEntireBookType sends Checked and Unchecked to
        /// separate handlers.
        /// </summary>
        internal CheckEdit chkEntireBookType;
        /// <summary>
        /// cbcBookType reacts to PopupClosed rather than to a selection change, so its handler runs
        /// when the dropdown shuts.
        /// </summary>
        internal ComboBoxEdit cbcBookType;
        internal SpinEdit spnSettlement;
        internal SpinEdit spnSettlementTo;
        internal LayoutGroup lytProduct;
        internal CheckEdit chkProduct;
        internal LayoutItem lblProd;
        internal ComboBoxEdit cbcProdCat;
        internal ComboBoxEdit cbcTransactionType;
        internal LayoutItem lblDateFrom;
        internal DateEdit ddpFromDate;
        internal LayoutItem lblDateTo;
        internal DateEdit ddpToDate;
        internal LayoutGroup lytZone;
        internal CheckEdit chkZone;
        internal LayoutItem lblZone;
        internal ComboBoxEdit cbcZone;
        /// <summary>
        /// chkRegion also uses separate Checked and Unchecked handlers, and leRegion, like
        /// leBranch, reacts to PopupClosed.
        /// </summary>
        internal CheckEdit chkRegion;
        internal LayoutItem lblRegion;
        internal MyLookUp leRegion;
        internal LayoutGroup lygrpBranch;
        internal CheckEdit chkBranch;
        internal LayoutItem lblBranch;
        internal MyLookUp leBranch;
        internal CheckEdit chkFirm;
        internal LayoutItem lblFirm;
        internal ComboBoxEdit cbcFirm;
        /// <summary>
        /// BtnBasic and navCrudOK get no event handlers here.
        /// </summary>
        internal ActionControl BtnBasic;
        internal LayoutGroup lgSubBrokerDetails;
        internal TextEdit txtSubBrokerCode;
        internal TextEdit txtSubBrokerName;
        /// <summary>
        /// grConClientBrokData sits in the second, star-sized row, so it fills the height left
        /// below the filter layout.
        /// </summary>
        internal GridControl grConClientBrokData;
        /// <summary>
        /// grVwBrokerageView is the grid's view and sends RowDoubleClick to
        /// grVwBrokerageView_RowDoubleClick.
        /// </summary>
        internal EvraNex grVwBrokerageView;
        /// <summary>
        /// ClientBrokFile joins the root grid without a row setting, so it sits in row 0; its
        /// Opened and Closed events have their own handlers.
        /// </summary>
        internal BaseDXWindowControl ClientBrokFile;
        /// <summary>
        /// biClientBrok is added after lyoutCtrl1 to the same cell of the popup grid, so it is
        /// drawn over the options layout.
        /// </summary>
        internal MyBusyIndicator biClientBrok;
        internal LayoutControl lyoutCtrl1;
        internal LayoutGroup lyoutgrp1;
        internal LayoutItem lblOutPut;
        internal ComboBoxEdit cboOutPut;
        internal LayoutItem lblFilename;
        internal TextEdit ctxtFilename;
        internal LayoutItem lblNoOfCopies;
        internal SpinEdit spnCopies;
        internal CheckEdit chkPageSkip;
        internal LayoutItem lblOrder;
        internal ComboBoxEdit cboOrder;
        internal LayoutGroup lytascignore;
        internal LayoutItem lblAsce;
        internal CheckEdit chkAscending;
        internal LayoutItem lblReportOp;
        internal LayoutGroup radio;
        /// <summary>
        /// radAlpha and radCode handle only Checked, so moving off one option shows up only as the
        /// other option's Checked event.
        /// </summary>
        internal RadioButton radAlpha;
        internal RadioButton radCode;
        internal LayoutGroup lytactaplha;
        internal LayoutItem lblAccount;
        internal CheckEdit chkAccount;
        internal LayoutItem lblAlpha;
        internal CheckEdit chkAlpha;
        internal LayoutItem lblAcctSel;
        internal LayoutGroup radio1;
        internal RadioButton radRange;
        internal RadioButton radUds;
        internal LayoutGroup lytfromto;
        internal LayoutItem lblFrom;
        internal TextEdit ntxtFrom;
        internal LayoutItem lblTos;
        internal TextEdit ntxtTo;
        internal LayoutItem lblActRange;
        /// <summary>
        /// ctxtRange, ctxtRangeTo and ctxtUdsSelection each carry one ButtonInfo whose Click goes
        /// to its own search handler.
        /// </summary>
        internal ButtonEdit ctxtRange;
        internal LayoutItem lblActRangeTo;
        internal ButtonEdit ctxtRangeTo;
        internal LayoutItem lblUds;
        internal ButtonEdit ctxtUdsSelection;
        internal ActionControl navCrudOK;

        /// <summary>
        /// Builds the screen in code. The order of each Children.Add sets the order controls appear
        /// in their group. Several check boxes send both Checked and Unchecked to one handler, so
        /// that handler has to read IsChecked rather than assume a state. ctxtUdsSelection shares
        /// ctxtRange_KeyDown, while ctxtRangeTo has no key handler.
        /// </summary>
        private void InitializeComponent()
        {
            // Selection area
            lyoutCtrl = new LayoutControl();
            lyoutgrp = new LayoutGroup();
            lyoutCtrl.Children.Add(lyoutgrp);

            lyoutgr1 = new LayoutGroup();
            lyoutgrp.Children.Add(lyoutgr1);

            lytReport = new LayoutItem();
            cbcReportLevel = new ComboBoxEdit();
            cbcReportLevel.KeyDown += ComboBoxKeyEvent;
            lytReport.Content = cbcReportLevel;
            lyoutgr1.Children.Add(lytReport);

            lblExch = new LayoutItem();
            chkEntireExch = new CheckEdit();
            chkEntireExch.Checked += chkEntireExch_Checked;
            chkEntireExch.Unchecked += chkEntireExch_Checked;
            lblExch.Content = chkEntireExch;
            lyoutgr1.Children.Add(lblExch);

            cbcExchange = new ComboBoxEdit();
            cbcExchange.SelectedIndexChanged += cbcExchange_SelectedIndexChanged;
            cbcExchange.KeyDown += ComboBoxKeyEvent;
            lyoutgr1.Children.Add(cbcExchange);

            chkEntireBookType = new CheckEdit();
            chkEntireBookType.Unchecked += chkEntireBookType_Unchecked;
            chkEntireBookType.Checked += chkEntireBookType_Checked;
            lyoutgr1.Children.Add(chkEntireBookType);

            cbcBookType = new ComboBoxEdit();
            cbcBookType.KeyDown += ComboBoxKeyEvent;
            cbcBookType.PopupClosed += cbcBookType_PopupClosed;
            lyoutgr1.Children.Add(cbcBookType);

            spnSettlement = new SpinEdit();
            lyoutgr1.Children.Add(spnSettlement);
            spnSettlementTo = new SpinEdit();
            lyoutgr1.Children.Add(spnSettlementTo);

            // Product
            lytProduct = new LayoutGroup();
            lyoutgrp.Children.Add(lytProduct);

            chkProduct = new CheckEdit();
            chkProduct.Checked += chkProduct_Checked;
            chkProduct.Unchecked += chkProduct_Checked;
            lytProduct.Children.Add(chkProduct);

            lblProd = new LayoutItem();
            cbcProdCat = new ComboBoxEdit();
            cbcProdCat.KeyDown += ComboBoxKeyEvent;
            lblProd.Content = cbcProdCat;
            lytProduct.Children.Add(lblProd);

            cbcTransactionType = new ComboBoxEdit();
            cbcTransactionType.KeyDown += ComboBoxKeyEvent;
            lytProduct.Children.Add(cbcTransactionType);

            lblDateFrom = new LayoutItem();
            ddpFromDate = new DateEdit();
            lblDateFrom.Content = ddpFromDate;
            lytProduct.Children.Add(lblDateFrom);

            lblDateTo = new LayoutItem();
            ddpToDate = new DateEdit();
            lblDateTo.Content = ddpToDate;
            lytProduct.Children.Add(lblDateTo);

            // Zone and region
            lytZone = new LayoutGroup();
            lyoutgrp.Children.Add(lytZone);

            chkZone = new CheckEdit();
            chkZone.Checked += chkZone_Checked;
            chkZone.Unchecked += chkZone_Checked;
            lytZone.Children.Add(chkZone);

            lblZone = new LayoutItem();
            cbcZone = new ComboBoxEdit();
            cbcZone.KeyDown += ComboBoxKeyEvent;
            lblZone.Content = cbcZone;
            lytZone.Children.Add(lblZone);

            chkRegion = new CheckEdit();
            chkRegion.Checked += chkRegion_Checked;
            chkRegion.Unchecked += chkRegion_Unchecked;
            lytZone.Children.Add(chkRegion);

            lblRegion = new LayoutItem();
            leRegion = new MyLookUp();
            leRegion.PopupClosed += leRegion_PopupClosed;
            leRegion.KeyDown += ComboBoxKeyEvent;
            lblRegion.Content = leRegion;
            lytZone.Children.Add(lblRegion);

            // Branch and firm
            lygrpBranch = new LayoutGroup();
            lyoutgrp.Children.Add(lygrpBranch);

            chkBranch = new CheckEdit();
            chkBranch.Checked += chkBranch_Checked;
            chkBranch.Unchecked += chkBranch_Checked;
            lygrpBranch.Children.Add(chkBranch);

            lblBranch = new LayoutItem();
            leBranch = new MyLookUp();
            leBranch.PopupClosed += leBranch_PopupClosed;
            leBranch.KeyDown += ComboBoxKeyEvent;
            lblBranch.Content = leBranch;
            lygrpBranch.Children.Add(lblBranch);

            chkFirm = new CheckEdit();
            chkFirm.Checked += chkFirm_Checked;
            chkFirm.Unchecked += chkFirm_Checked;
            lygrpBranch.Children.Add(chkFirm);

            lblFirm = new LayoutItem();
            cbcFirm = new ComboBoxEdit();
            cbcFirm.KeyDown += ComboBoxKeyEvent;
            lblFirm.Content = cbcFirm;
            lygrpBranch.Children.Add(lblFirm);

            BtnBasic = new ActionControl();
            lyoutgrp.Children.Add(BtnBasic);

            // Sub broker details
            lgSubBrokerDetails = new LayoutGroup();
            lyoutgrp.Children.Add(lgSubBrokerDetails);
            txtSubBrokerCode = new TextEdit();
            lgSubBrokerDetails.Children.Add(txtSubBrokerCode);
            txtSubBrokerName = new TextEdit();
            lgSubBrokerDetails.Children.Add(txtSubBrokerName);

            // Result grid
            grConClientBrokData = new GridControl();
            grVwBrokerageView = new EvraNex();
            grVwBrokerageView.RowDoubleClick += grVwBrokerageView_RowDoubleClick;
            grConClientBrokData.View = grVwBrokerageView;

            // Report output window
            ClientBrokFile = new BaseDXWindowControl();
            ClientBrokFile.Opened += ClientBrokFile_Opened;
            ClientBrokFile.Closed += ClientBrokFile_Closed;

            biClientBrok = new MyBusyIndicator();
            lyoutCtrl1 = new LayoutControl();
            lyoutgrp1 = new LayoutGroup();
            lyoutCtrl1.Children.Add(lyoutgrp1);

            lblOutPut = new LayoutItem();
            cboOutPut = new ComboBoxEdit();
            cboOutPut.SelectedIndexChanged += cboOutPut_SelectedIndexChanged;
            cboOutPut.KeyDown += ComboBoxKeyEvent;
            lblOutPut.Content = cboOutPut;
            lyoutgrp1.Children.Add(lblOutPut);

            lblFilename = new LayoutItem();
            ctxtFilename = new TextEdit();
            lblFilename.Content = ctxtFilename;
            lyoutgrp1.Children.Add(lblFilename);

            lblNoOfCopies = new LayoutItem();
            spnCopies = new SpinEdit();
            lblNoOfCopies.Content = spnCopies;
            lyoutgrp1.Children.Add(lblNoOfCopies);

            chkPageSkip = new CheckEdit();
            lyoutgrp1.Children.Add(chkPageSkip);

            lblOrder = new LayoutItem();
            cboOrder = new ComboBoxEdit();
            cboOrder.KeyDown += ComboBoxKeyEvent;
            lblOrder.Content = cboOrder;
            lyoutgrp1.Children.Add(lblOrder);

            lytascignore = new LayoutGroup();
            lyoutgrp1.Children.Add(lytascignore);
            lblAsce = new LayoutItem();
            chkAscending = new CheckEdit();
            lblAsce.Content = chkAscending;
            lytascignore.Children.Add(lblAsce);

            lblReportOp = new LayoutItem();
            radio = new LayoutGroup();
            radAlpha = new RadioButton();
            radAlpha.Checked += radAlpha_Checked;
            radio.Children.Add(radAlpha);
            radCode = new RadioButton();
            radCode.Checked += radCode_Checked;
            radio.Children.Add(radCode);
            lblReportOp.Content = radio;
            lyoutgrp1.Children.Add(lblReportOp);

            lytactaplha = new LayoutGroup();
            lyoutgrp1.Children.Add(lytactaplha);

            lblAccount = new LayoutItem();
            chkAccount = new CheckEdit();
            chkAccount.Checked += chkAccount_Checked;
            chkAccount.Unchecked += chkAccount_Unchecked;
            chkAccount.KeyDown += chkAccount_KeyDown;
            lblAccount.Content = chkAccount;
            lytactaplha.Children.Add(lblAccount);

            lblAlpha = new LayoutItem();
            chkAlpha = new CheckEdit();
            chkAlpha.Checked += chkAlpha_Checked;
            chkAlpha.Unchecked += chkAlpha_Unchecked;
            lblAlpha.Content = chkAlpha;
            lytactaplha.Children.Add(lblAlpha);

            lblAcctSel = new LayoutItem();
            radio1 = new LayoutGroup();
            radRange = new RadioButton();
            radRange.Checked += radRange_Checked;
            radRange.KeyDown += radRange_KeyDown;
            radio1.Children.Add(radRange);
            radUds = new RadioButton();
            radUds.Checked += radUds_Checked;
            radUds.KeyDown += radUds_KeyDown;
            radio1.Children.Add(radUds);
            lblAcctSel.Content = radio1;
            lyoutgrp1.Children.Add(lblAcctSel);

            lytfromto = new LayoutGroup();
            lyoutgrp1.Children.Add(lytfromto);

            lblFrom = new LayoutItem();
            ntxtFrom = new TextEdit();
            lblFrom.Content = ntxtFrom;
            lytfromto.Children.Add(lblFrom);

            lblTos = new LayoutItem();
            ntxtTo = new TextEdit();
            lblTos.Content = ntxtTo;
            lytfromto.Children.Add(lblTos);

            lblActRange = new LayoutItem();
            ctxtRange = new ButtonEdit();
            ctxtRange.KeyDown += ctxtRange_KeyDown;
            ButtonInfo rangeFromButton = new ButtonInfo();
            rangeFromButton.Click += SearchRangeFrom_Click;
            ctxtRange.Buttons.Add(rangeFromButton);
            lblActRange.Content = ctxtRange;
            lyoutgrp1.Children.Add(lblActRange);

            lblActRangeTo = new LayoutItem();
            ctxtRangeTo = new ButtonEdit();
            ButtonInfo rangeToButton = new ButtonInfo();
            rangeToButton.Click += SearchRangeTo_Click;
            ctxtRangeTo.Buttons.Add(rangeToButton);
            lblActRangeTo.Content = ctxtRangeTo;
            lyoutgrp1.Children.Add(lblActRangeTo);

            lblUds = new LayoutItem();
            ctxtUdsSelection = new ButtonEdit();
            ctxtUdsSelection.KeyDown += ctxtRange_KeyDown;
            ButtonInfo udsButton = new ButtonInfo();
            udsButton.Click += SearchInfo_Click;
            ctxtUdsSelection.Buttons.Add(udsButton);
            lblUds.Content = ctxtUdsSelection;
            lyoutgrp1.Children.Add(lblUds);

            navCrudOK = new ActionControl();
            lyoutgrp1.Children.Add(navCrudOK);

            Grid popupGrid = new Grid();
            popupGrid.Children.Add(lyoutCtrl1);
            popupGrid.Children.Add(biClientBrok);
            ClientBrokFile.Child = popupGrid;

            Grid rootGrid = new Grid();
            rootGrid.RowDefinitions.Add(new RowDefinition { Height = GridLength.Auto });
            rootGrid.RowDefinitions.Add(new RowDefinition());
            Grid.SetRow(lyoutCtrl, 0);
            rootGrid.Children.Add(lyoutCtrl);
            Grid.SetRow(grConClientBrokData, 1);
            rootGrid.Children.Add(grConClientBrokData);
            rootGrid.Children.Add(ClientBrokFile);
            Content = rootGrid;
        }


    }
}
