namespace FenraTo.MainReport
{
    using AppControls;
    using DevExpress.Xpf.Grid;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.Windows;
    public partial class DigitallySignedReports : BaseControl, IBaseControl, System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    {
        private void viewselection_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Row != null)
            {
                Reportdetails reportdetails = e.Row as Reportdetails;
                if (e.Cell.Property == "CheckSelctn")
                {
                    if ((bool)e.Cell.Value)
                    {
                        if (reportdetails.ReportCode == "RPT-000004")
                        {
                            chkEntrSegmnt.IsEnabled = (cmbSegment.IsEnabled = true);
                        }
                        else if (reportdetails.ReportCode == "RPT-000005" || reportdetails.ReportCode == "RPT-000006")
                        {
                            cmbBookType.IsEnabled = true;
                        }
                        else if (reportdetails.ReportCode == "RPT-000014")
                        {
                            CmbPosition.IsEnabled = (dtPrvsdate.IsEnabled = true);
                        }
                        else if (reportdetails.ReportCode == "RPT-009999")
                        {
                            cmbexchselc.IsEnabled = (cmboptfmt.IsEnabled = (dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = (chkMargnExch.IsEnabled = (dttplusrec.IsEnabled = (dttminustrans.IsEnabled = (dtbentopool.IsEnabled = true)))))));
                        }
                        else if (reportdetails.ReportCode == "RPT-000027")
                        {
                            dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = true);
                        }
                        else if (reportdetails.ReportCode == "RPT-000022")
                        {
                            ctxtSpecialMessage.IsEnabled = true;
                        }
                    }
                    else
                    {
                        if (reportdetails.ReportCode == "RPT-000004")
                        {
                            chkEntrSegmnt.IsEnabled = (cmbSegment.IsEnabled = (ctxtSpecialMessage.IsEnabled = false));
                        }
                        else if (reportdetails.ReportCode == "RPT-000005" || reportdetails.ReportCode == "RPT-000006")
                        {
                            cmbBookType.IsEnabled = false;
                        }
                        else if (reportdetails.ReportCode == "RPT-000014")
                        {
                            CmbPosition.IsEnabled = (dtPrvsdate.IsEnabled = false);
                        }
                        else if (reportdetails.ReportCode == "RPT-009999")
                        {
                            cmbexchselc.IsEnabled = (cmboptfmt.IsEnabled = (dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = (chkMargnExch.IsEnabled = (dttplusrec.IsEnabled = (dttminustrans.IsEnabled = (dtbentopool.IsEnabled = false)))))));
                        }
                        else if (reportdetails.ReportCode == "RPT-000027")
                        {
                            dtvarinitialdate.IsEnabled = (dtmrktrt.IsEnabled = false);
                        }
                        else if (reportdetails.ReportCode == "RPT-000022")
                        {
                            ctxtSpecialMessage.IsEnabled = false;
                        }
                    }
                }
            }
        }
        private void PART_Editor_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (e.EditValue!=null)
            {
                multiDailydata = (List<object>)e.EditValue;
                for (var i = 0; i < multiDailydata.Count; i++)
                {
                    ComboBoxData comboBoxData = multiDailydata[i] as ComboBoxData;
                    if (comboBoxData.DisplayMember == "Ignore Illiquid Scrips")
                        dtILLLiqDate.IsEnabled = true;
                    else
                        dtILLLiqDate.IsEnabled = false;
                }
            }
        }
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent()
        {
            if (_contentLoaded)
            {
            }
            else
            {
                _contentLoaded = true;
                System.Uri resourceLocater = new System.Uri("/SolvoRa;component/mainreport/digitallysignedreports.xaml", System.UriKind.Relative);
                System.Windows.Application.LoadComponent(this, resourceLocater);
            }
        }
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target)
        {
            switch (connectionId)
            {
                case 1:
                    this.LayoutRoot = ((DevExpress.Xpf.LayoutControl.LayoutControl)(target));
                    return;
                case 3:
                    this.cmbExchange = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    
                    return;
                case 4:
                    this.chkEntrSegmnt = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    this.chkEntrSegmnt.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.chkEntrSegmnt_EditValueChanged);
                    return;
                case 5:
                    this.cmbSegment = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    
                    return;
                case 6:
                    this.dtPrvsdate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 7:
                    this.dtILLLiqDate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 8:
                    this.CmbPosition = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 9:
                    this.gridselection = ((DevExpress.Xpf.Grid.GridControl)(target));
                    return;
                case 12:
                    this.viewselection = ((AppControls.EvraNex)(target));
                    this.viewselection.ShowingEditor += new DevExpress.Xpf.Grid.ShowingEditorEventHandler(this.EvraNex_ShowingEditor);
                    this.viewselection.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.EvraNex_CellValueChanged);
                    this.viewselection.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.viewselection_CellValueChanging);
                    return;
                case 13:
                    this.btnbasic = ((AppControls.ActionControl)(target));
                    
                    return;
                case 14:
                    this.dtmrktrt = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 15:
                    this.dttminustrans = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 16:
                    this.dttplusrec = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 17:
                    this.chkMargnExch = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    this.chkMargnExch.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.CheckEdit_EditValueChanged);
                    return;
                case 18:
                    this.dtbentopool = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 19:
                    this.dtvarinitialdate = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 20:
                    this.cmboptfmt = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 21:
                    this.cmbexchselc = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 22:
                    this.dtbentopoolend = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 23:
                    this.cmbBookType = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
                    return;
                case 24:
                    this.ctxtSpecialMessage = ((DevExpress.Xpf.Editors.TextEdit)(target));
                    return;
                case 25:
                    this.dtFundDt = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 26:
                    this.dtSqOffDt = ((DevExpress.Xpf.Editors.DateEdit)(target));
                    return;
                case 27:
                    this.chkDownloadDatFile = ((DevExpress.Xpf.Editors.CheckEdit)(target));
                    return;
            }
            this._contentLoaded = true;
        }
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")]
        void System.Windows.Markup.IStyleConnector.Connect(int connectionId, object target)
        {
            switch (connectionId)
            {
                case 2:
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.chkEntireFirm_EditValueChanged);
                    break;
                case 10:
                    ((DevExpress.Xpf.Editors.CheckEdit)(target)).EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(this.chkSelcnt_EditValueChanged);
                    break;

                case 11:
                    ((DevExpress.Xpf.Editors.ComboBoxEdit)(target)).PopupClosed += new DevExpress.Xpf.Editors.ClosePopupEventHandler(this.PART_Editor_PopupClosed);

                    break;
            }
        }
    }
}
