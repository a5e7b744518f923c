/*
 * Builds the report screen's layout in code, releases it on disposal, and reacts when a financial
 * year is picked. InitializeComponent creates every control, places the filter groups, the
 * debit/credit totals and the grid in one layout, and places the output options (output type, file
 * name, copies) in a separate window control. It also subscribes the check boxes, combo boxes,
 * lookups and grid view to this class's handlers. Dispose undoes that wiring, detaches the two
 * service clients and clears the fields. cboFinyear_SelectedIndexChanged reads listfinyear and the
 * controls created by InitializeComponent, so it only works after InitializeComponent has run and
 * the year list is loaded.
 */
#region Namespace Imports

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using Model;
#endregion

namespace FenraTo.MainReport.PLStatement
{
    public partial class PLPeriodicalBalance : BaseControl
    {
        #region Variable Declaration

        /// <summary>
        /// These fields hold the controls created in InitializeComponent, and Dispose later sets
        /// them to null.
        /// </summary>
        internal LayoutControl lyoutCtrl_SCR;
        internal LayoutGroup lyoutgrp;
        internal LayoutGroup lytZone;
        internal CheckEdit chkZone;
        internal LayoutItem lblZone;
        internal ComboBoxEdit cbcZone;
        internal CheckEdit chkRegion;
        internal LayoutItem lblRegion;
        internal MyLookUp leRegion;
        internal LayoutGroup lygrpBranch;
        internal CheckEdit chkBranch;
        internal LayoutItem lblBranch;
        internal MyLookUp leBranch;
        internal LayoutGroup lytExchange;
        internal CheckEdit chkExchange;
        internal LayoutItem lblExchange;
        internal ComboBoxEdit cbcExchange;
        internal CheckEdit chkProduct;
        internal LayoutItem lblProduct;
        internal ComboBoxEdit cbcProduct;
        internal LayoutGroup FirmLayout;
        internal CheckEdit chkFirm;
        internal LayoutItem lblFirm;
        internal ComboBoxEdit cbcFirm;
        internal LayoutGroup lytDate;
        internal LayoutItem lystate;
        internal ComboBoxEdit cboState;
        internal LayoutItem lbldtfrom;
        internal DateEdit ddpdtStart;
        internal LayoutItem lbldtTo;
        internal DateEdit ddpdtEndTo;
        internal LayoutItem layoutItemfinyear;
        internal ComboBoxEdit cboFinyear;
        internal LayoutItem lblPrvYear;
        internal CheckEdit chkPrvYear;
        internal LayoutItem lytSelectionCrt;
        internal ComboBoxEdit cboSelectionCriteria;
        internal ActionControl BtnBasic;
        internal TimeFlipper myFlipper;
        internal LayoutGroup lytDrCrTotal;
        internal MyCrocine txtDebitTotal;
        internal MyCrocine txtCreditTotal;
        internal GridControl grConPBalance;
        internal EvraNex grVwPBalanceView;
        internal BaseDXWindowControl PeriodicalBalanceFile;
        internal LayoutControl bsyIndctrs;
        internal LayoutItem lblOutPut;
        internal ComboBoxEdit cboOutPut;
        internal LayoutItem lblFilename;
        internal TextEdit ctxtFilename;
        internal LayoutItem lblNoOfCopies;
        internal SpinEdit spnCopies;
        internal ActionControl navCrudOK;

        #endregion Variable Declaration

        #region Layout

        /// <summary>
        /// Builds the visual tree. Each control is created before it becomes a LayoutItem's Content
        /// or is added to a group. The root Grid has no row or column definitions, so lyoutCtrl_SCR
        /// and PeriodicalBalanceFile share one cell, and the window control, added second, sits on
        /// top. Every check box gets a Checked and Unchecked pair. Most combo boxes and both
        /// lookups share the ComboBoxKeyEvent key handler.
        /// </summary>
        public void InitializeComponent()
        {
            KeyUp += Form_KeyUp;

            lyoutCtrl_SCR = new LayoutControl { Orientation = Orientation.Vertical };
            lyoutgrp = new LayoutGroup { Orientation = Orientation.Vertical };

            lytZone = new LayoutGroup();
            chkZone = new CheckEdit();
            chkZone.Checked += chkZone_Checked;
            chkZone.Unchecked += chkZone_Unchecked;
            cbcZone = new ComboBoxEdit();
            cbcZone.KeyDown += ComboBoxKeyEvent;
            cbcZone.PopupClosed += cbcZone_PopupClosed;
            lblZone = new LayoutItem { Content = cbcZone };
            chkRegion = new CheckEdit();
            chkRegion.Checked += chkRegion_Checked;
            chkRegion.Unchecked += chkRegion_Unchecked;
            leRegion = new MyLookUp();
            leRegion.PopupClosed += leRegion_PopupClosed;
            leRegion.KeyDown += ComboBoxKeyEvent;
            lblRegion = new LayoutItem { Content = leRegion };
            lytZone.Children.Add(chkZone);
            lytZone.Children.Add(lblZone);
            lytZone.Children.Add(chkRegion);
            lytZone.Children.Add(lblRegion);

            lygrpBranch = new LayoutGroup();
            chkBranch = new CheckEdit();
            chkBranch.Checked += chkBranch_Checked;
            chkBranch.Unchecked += chkBranch_Unchecked;
            leBranch = new MyLookUp();
            leBranch.PopupClosed += leBranch_PopupClosed;
            leBranch.KeyDown += ComboBoxKeyEvent;
            lblBranch = new LayoutItem { Content = leBranch };
            lygrpBranch.Children.Add(chkBranch);
            lygrpBranch.Children.Add(lblBranch);

            lytExchange = new LayoutGroup();
            chkExchange = new CheckEdit();
            chkExchange.Checked += chkExchange_Checked;
            chkExchange.Unchecked += chkExchange_Unchecked;
            cbcExchange = new ComboBoxEdit();
            cbcExchange.KeyDown += ComboBoxKeyEvent;
            lblExchange = new LayoutItem { Content = cbcExchange };
            chkProduct = new CheckEdit();
            chkProduct.Checked += chkProduct_Checked;
            chkProduct.Unchecked += chkProduct_Unchecked;
            cbcProduct = new ComboBoxEdit();
            cbcProduct.KeyDown += ComboBoxKeyEvent;
            lblProduct = new LayoutItem { Content = cbcProduct };
            lytExchange.Children.Add(chkExchange);
            lytExchange.Children.Add(lblExchange);
            lytExchange.Children.Add(chkProduct);
            lytExchange.Children.Add(lblProduct);

            FirmLayout = new LayoutGroup();
            chkFirm = new CheckEdit();
            chkFirm.Checked += chkFirm_Checked;
            chkFirm.Unchecked += chkFirm_Unchecked;
            cbcFirm = new ComboBoxEdit();
            cbcFirm.KeyDown += ComboBoxKeyEvent;
            lblFirm = new LayoutItem { Content = cbcFirm };
            FirmLayout.Children.Add(chkFirm);
            FirmLayout.Children.Add(lblFirm);

            lytDate = new LayoutGroup();
            cboState = new ComboBoxEdit();
            cboState.KeyDown += ComboBoxKeyEvent;
            lystate = new LayoutItem { Content = cboState };
            ddpdtStart = new DateEdit();
            lbldtfrom = new LayoutItem { Content = ddpdtStart };
            ddpdtEndTo = new DateEdit();
            lbldtTo = new LayoutItem { Content = ddpdtEndTo };
            cboFinyear = new ComboBoxEdit();
            cboFinyear.SelectedIndexChanged += cboFinyear_SelectedIndexChanged;
            layoutItemfinyear = new LayoutItem { Content = cboFinyear };
            chkPrvYear = new CheckEdit();
            chkPrvYear.Checked += chkPrvYear_Checked;
            chkPrvYear.Unchecked += chkPrvYear_Unchecked;
            lblPrvYear = new LayoutItem { Content = chkPrvYear };
            cboSelectionCriteria = new ComboBoxEdit();
            lytSelectionCrt = new LayoutItem { Content = cboSelectionCriteria };
            BtnBasic = new ActionControl();
            myFlipper = new TimeFlipper();
            lytDate.Children.Add(lystate);
            lytDate.Children.Add(lbldtfrom);
            lytDate.Children.Add(lbldtTo);
            lytDate.Children.Add(layoutItemfinyear);
            lytDate.Children.Add(lblPrvYear);
            lytDate.Children.Add(lytSelectionCrt);
            lytDate.Children.Add(BtnBasic);
            lytDate.Children.Add(myFlipper);

            lyoutgrp.Children.Add(lytZone);
            lyoutgrp.Children.Add(lygrpBranch);
            lyoutgrp.Children.Add(lytExchange);
            lyoutgrp.Children.Add(FirmLayout);
            lyoutgrp.Children.Add(lytDate);

            lytDrCrTotal = new LayoutGroup();
            txtDebitTotal = new MyCrocine();
            txtCreditTotal = new MyCrocine();
            lytDrCrTotal.Children.Add(txtDebitTotal);
            lytDrCrTotal.Children.Add(txtCreditTotal);

            grConPBalance = new GridControl();
            grVwPBalanceView = new EvraNex();
            grVwPBalanceView.RowDoubleClick += grVwPBalanceView_RowDoubleClick;
            grVwPBalanceView.KeyDown += grVwPBalanceView_KeyDown;
            grConPBalance.View = grVwPBalanceView;

            lyoutCtrl_SCR.Children.Add(lyoutgrp);
            lyoutCtrl_SCR.Children.Add(lytDrCrTotal);
            lyoutCtrl_SCR.Children.Add(grConPBalance);

            bsyIndctrs = new LayoutControl { Orientation = Orientation.Vertical };
            cboOutPut = new ComboBoxEdit();
            cboOutPut.SelectedIndexChanged += cboOutPut_SelectedIndexChanged;
            cboOutPut.KeyDown += ComboBoxKeyEvent;
            lblOutPut = new LayoutItem { Content = cboOutPut };
            ctxtFilename = new TextEdit();
            lblFilename = new LayoutItem { Content = ctxtFilename };
            spnCopies = new SpinEdit();
            lblNoOfCopies = new LayoutItem { Content = spnCopies };
            navCrudOK = new ActionControl();
            bsyIndctrs.Children.Add(lblOutPut);
            bsyIndctrs.Children.Add(lblFilename);
            bsyIndctrs.Children.Add(lblNoOfCopies);
            bsyIndctrs.Children.Add(navCrudOK);

            PeriodicalBalanceFile = new BaseDXWindowControl();
            PeriodicalBalanceFile.Child = bsyIndctrs;

            System.Windows.Controls.Grid loRoot = new System.Windows.Controls.Grid();
            loRoot.Children.Add(lyoutCtrl_SCR);
            loRoot.Children.Add(PeriodicalBalanceFile);
            Content = loRoot;
        }

        #endregion Layout

        #region Control Behaviour

        /// <summary>
        /// Tears the screen down in a fixed order: first the two service clients, then the control
        /// event handlers, then the plain fields, and last DataContext and Content. After that, no
        /// handler subscription made here keeps this instance reachable.
        /// </summary>
        public void Dispose()
        {
           
            if (loWebSrv != null)
            {
                // Completion handlers are removed before Abort, so an aborted call's completed
                // event no longer reaches this control.
                loWebSrv.getBalanceSheetCompleted -= loWebSrv_getBalanceSheetCompleted;
                loWebSrv.getProfitlossCompleted -= loWebSrv_getProfitlossCompleted;
                loWebSrv.getScheduleCompleted -= loWebSrv_getScheduleCompleted;
                loWebSrv.getTrialBalanceDetailsCompleted -= loWebSrv_getTrialBalanceDetailsCompleted;
                loWebSrv.Abort();
                loWebSrv = null;
            }
            // The report client gets the same treatment. It has its own handler set, which
            // includes the extra getDosProfitlossCompleted event.
            if (loRptSrv != null)
            {
                loRptSrv.getBalanceSheetCompleted -= loRptSrv_getBalanceSheetCompleted;
                loRptSrv.getProfitlossCompleted -= loRptSrv_getProfitlossCompleted;
                loRptSrv.getScheduleCompleted -= loRptSrv_getScheduleCompleted;
                loRptSrv.getDosProfitlossCompleted -= loRptSrv_getDosProfitlossCompleted;
                loRptSrv.Abort();
                loRptSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory = null;
            }
          
            if (chkZone != null)
            {
                chkZone.Unchecked -= chkZone_Unchecked;
                chkZone.Checked -= chkZone_Checked;
                chkZone = null;
            }
            if (chkRegion != null)
            {
                chkRegion.Unchecked -= chkRegion_Unchecked;
                chkRegion.Checked -= chkRegion_Checked;
                chkRegion= null;
            }
            // The exchange check box is unhooked inside this block, so its handlers are removed
            // only when cbcExchange is still non-null. The firm and product blocks below follow
            // the same pattern.
            if (cbcExchange != null)
            {
                cbcExchange.KeyDown-=ComboBoxKeyEvent;
                chkExchange.Unchecked -= chkExchange_Unchecked;
                chkExchange.Checked -= chkExchange_Checked;
                cbcExchange.ItemsSource = null;
                cbcExchange = null;
            }
            // chkBranch is only unhooked here. It is set to null later, together with the other
            // check boxes.
            if (chkBranch != null)
            {
                chkBranch.Unchecked -= chkBranch_Unchecked;
                chkBranch.Checked -= chkBranch_Checked;
            }
            if (cbcFirm != null)
            {
                cbcFirm.KeyDown -= ComboBoxKeyEvent;
                chkFirm.Unchecked -= chkFirm_Unchecked;
                chkFirm.Checked -= chkFirm_Checked;
                cbcFirm.ItemsSource = null;
                cbcFirm = null;
            }


            if (cbcProduct != null)
            {
                cbcProduct.ItemsSource = null;
                cbcProduct.KeyDown -= ComboBoxKeyEvent;
                chkProduct.Unchecked -= chkProduct_Unchecked;
                chkProduct.Checked -= chkProduct_Checked;
                cbcProduct = null;
            }
            if (cboFinyear != null)
            {
                cboFinyear.ItemsSource = null;
                cboFinyear.SelectedIndexChanged -= cboFinyear_SelectedIndexChanged;
                cboFinyear = null;
            }
            if (cbcZone != null)
            {
                cbcZone.ItemsSource = null;
                cbcZone.PopupClosed -= cbcZone_PopupClosed;
                // InitializeComponent never attaches SelectedIndexChanged, and PopupClosed is
                // removed twice here. Removing a delegate that is not subscribed has no effect in
                // C#, so neither line changes anything.
                cbcZone.SelectedIndexChanged -= cbcZone_SelectedIndexChanged;
                cbcZone.PopupClosed -= cbcZone_PopupClosed;
                cbcZone.KeyDown -= ComboBoxKeyEvent;
                cbcZone = null;
            }

            // The window control's Closed handler is detached before the reference is dropped.
            if (PeriodicalBalanceFile != null)
            {
                PeriodicalBalanceFile.Closed -= PeriodicalBalanceFile_Closed;
                PeriodicalBalanceFile = null;
            }
            
            if (cboOutPut != null)
            {
                cboOutPut.ItemsSource = null;
                cboOutPut.KeyDown -= ComboBoxKeyEvent;
                cboOutPut.SelectedIndexChanged -= cboOutPut_SelectedIndexChanged;
                cboOutPut = null;
            }
            // grdColumnGenerate and cboState are used below without a null check, so Dispose
            // expects both to exist. A second call would throw here.
            grdColumnGenerate.Content = null;
            grdColumnGenerate = null;
            if (leBranch != null) 
            {
                // The lookups also lose their PopupOpened and KeyUp handlers here, although
                // InitializeComponent does not attach them.
                leBranch.KeyDown -= ComboBoxKeyEvent;
                leBranch.PopupOpened -= leBranch_PopupOpened;
                leBranch.KeyUp -= leBranch_KeyUp;                
                leBranch.PopupClosed -= leBranch_PopupClosed;
                leBranch = null;
            }
            if (lblProduct != null)
            {
                lblProduct = null;
            }
            if (leRegion != null)
            {
                leRegion.PopupOpened-=leRegion_PopupOpened;
                leRegion.KeyDown -= ComboBoxKeyEvent;
                leRegion.PopupClosed -= leRegion_PopupClosed;
                leRegion = null;
            }
            if (grVwPBalanceView != null)
            {
                grVwPBalanceView.KeyDown -= grVwPBalanceView_KeyDown;
                grVwPBalanceView.RowDoubleClick -= grVwPBalanceView_RowDoubleClick;
                grVwPBalanceView = null;
            }

            _loProductName = null;
            MainMenu = MenuName = null;
            _Regioncode = null;
            _Branchcode = null;
            _ZonalMaster = null;
            _ExchCode = null;
            myFlipper = null;
            Ecode = null;
            // The items source is cleared while cboState still holds the control, because cboState
            // is set to null only further down.
            cboState.ItemsSource = null;

             // Resets the numeric filter settings to 0 and the filter strings to null. chkFirmFlag
             // goes back to true, while the other check-box flags go to false.
             tnIgnoreExchange = tnDatasessionid = tnIgnorefirmnumber = lnEntireProduct = lnEntireExchange = lnEntireBranch = lnEntireRegion = lnEntireZone = 0;
             lcZoneCode = lcZoneFilter = lcRegionFilter = lcBranchFilter = lcFirmFilter = lcExchangeFilter = lcProductFilter=lcIudsstring = tcMainString=tcSubString = lcReportSelect = null;
            chkRegionFlag = chkBranchFlag = chkZoneFlag = chkProdFlag = chkExchFlag = false;
            chkFirmFlag = true;
            _CtrlPressed =false;
            bsyIndctrs = null;
            BtnBasic =null;
            PreFinancialYear=null;
            listfinyear =null;
            cboState=null;
            // Chained assignment sets all four check-box fields to null in one statement.
            chkBranch=
            chkExchange=
            chkFirm=
            chkProduct=null;
            ctxtFilename=null;
            ddpdtEndTo=ddpdtStart=null;
            FirmLayout = null;
            grConPBalance=null;
            lblBranch=
            lbldtfrom=
            lbldtTo=
            lblExchange=
            lblFilename=
            lblFirm=
            lblNoOfCopies=
            lblOutPut=
            lblRegion=
            lblZone = null;
            lcOptionType=null;
            lygrpBranch = null;
            lyoutCtrl_SCR = null;
            lyoutgrp = null;
            lystate = null;
            lytDate = null;
            lytDrCrTotal = null;
            lytExchange = null;
            lytZone = null;
            navCrudOK = null;
            spnCopies = null;
            txtCreditTotal = null;
            txtDebitTotal = null;
             Ecode = null;
            mList = null;
            lstShortcutInfo = null;
            sRepWndTrialBlScr = null;
            sRepWndFinScr=null;
            dxReport=null;
            lo=null;
            _GetBranchMaster=null;
            _CountBranch=null;
            _GetRegionMaster=null;
            _Count=null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary=null;
            // Clearing DataContext and Content detaches the root Grid built by InitializeComponent
            // from this control.
            this.DataContext =null;
            this.Content = null;
        }
        /// <summary>
        /// When a year is chosen, this finds the matching setup entry, loads its start and end
        /// dates into the date editors, and, for four report option codes, renames grid columns 2
        /// to 5 to show the chosen year and the year before it.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A blank selection leaves the dates and headers unchanged.
            if (!string.IsNullOrWhiteSpace(cboFinyear.Text))
            {
                // Matching compares the combo text exactly with CFaYear. getFinyear[0] needs at
                // least one match, so listfinyear must contain the displayed year.
                List<Model.GetSetupParameters> getFinyear = listfinyear.Where<GetSetupParameters>(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();
                // PreFinancialYear is set before the header logic, so the prior-year calculation
                // below uses the chosen text.
                PreFinancialYear = cboFinyear.Text;
                ddpdtStart.DateTime = getFinyear[0].DFinancialStartDate;
                ddpdtEndTo.DateTime = getFinyear[0].DFinancialEndDate;
                // Only these option codes relabel the headers. Other report types keep their
                // existing column titles.
                if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen1942" || lcOptionType == "PLStatemen2682"||lcOptionType =="BalanceShe1923")
                {
                    lcFieldHeader ="";
                    lcLastFinYear = (Convert.ToDouble((string.IsNullOrWhiteSpace(this.PreFinancialYear) ? CurrentCompany.FinancialYear : this.PreFinancialYear).Substring(0, (string.IsNullOrWhiteSpace(this.PreFinancialYear) ? CurrentCompany.FinancialYear : this.PreFinancialYear).IndexOf("-"))) - 1.0).ToString() + "-" + (Convert.ToDouble((string.IsNullOrWhiteSpace(this.PreFinancialYear) ? CurrentCompany.FinancialYear : this.PreFinancialYear).Substring((string.IsNullOrWhiteSpace(this.PreFinancialYear) ? CurrentCompany.FinancialYear : this.PreFinancialYear).IndexOf("-") + 1)) - 1.0).ToString();
                    // The fixed indices assume the grid already has at least six columns. Columns
                    // 2 and 3 show the chosen year, and columns 4 and 5 show the prior year.
                    grConPBalance.Columns[2].Header = PreFinancialYear + " Net Figure";
                    grConPBalance.Columns[3].Header = PreFinancialYear + " Final Figure";
                    grConPBalance.Columns[4].Header = lcLastFinYear + " Net Figure";
                    grConPBalance.Columns[5].Header = lcLastFinYear + " Final Figure";
                }
            }
        }

        #endregion Control Behaviour
    }
}
