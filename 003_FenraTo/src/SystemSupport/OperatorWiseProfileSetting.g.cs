#pragma warning disable 1591

namespace FenraTo.SystemSupport {
    
    
    /// <summary>
    /// OperatorWiseProfileSetting
    /// </summary>
    public partial class OperatorWiseProfileSetting : AppControls.BaseControl, AppControls.IBaseControl, System.Windows.Markup.IComponentConnector {
        
        
        #line 21 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.LayoutControl.LayoutControl lyt;
        
        #line default
        #line hidden
        
        
        #line 24 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.LayoutControl.LayoutItem layoutOperator;
        
        #line default
        #line hidden
        
        
        #line 26 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.TextEdit txtOperator;
        
        #line default
        #line hidden
        
        
        #line 34 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal AppControls.ActionControl btnBasic;
        
        #line default
        #line hidden
        
        
        #line 40 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.LayoutControl.LayoutItem layoutClientCode;
        
        #line default
        #line hidden
        
        
        #line 43 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ButtonEdit ctxtClientcode;
        
        #line default
        #line hidden
        
        
        #line 48 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ButtonInfo ClientBtn;
        
        #line default
        #line hidden
        
        
        #line 54 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.LayoutControl.LayoutItem layoutClientName;
        
        #line default
        #line hidden
        
        
        #line 57 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.TextEdit txtClientName;
        
        #line default
        #line hidden
        
        
        #line 70 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cOrder;
        
        #line default
        #line hidden
        
        
        #line 116 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cPrint;
        
        #line default
        #line hidden
        
        
        #line 145 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cOutstandingPosition;
        
        #line default
        #line hidden
        
        
        #line 225 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cRunningBalance;
        
        #line default
        #line hidden
        
        
        #line 276 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cMarketRate;
        
        #line default
        #line hidden
        
        
        #line 327 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cAllowZoom;
        
        #line default
        #line hidden
        
        
        #line 378 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cFinancialStatement;
        
        #line default
        #line hidden
        
        
        #line 421 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cDos;
        
        #line default
        #line hidden
        
        
        #line 477 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cXpTheme;
        
        #line default
        #line hidden
        
        
        #line 508 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.TextEdit cReplFrom;
        
        #line default
        #line hidden
        
        
        #line 528 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.TextEdit cDownloadLoc;
        
        #line default
        #line hidden
        
        
        #line 548 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.DateEdit dsysDte;
        
        #line default
        #line hidden
        
        
        #line 573 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
        internal DevExpress.Xpf.Editors.ComboBoxEdit cDisGrap;
        
        #line default
        #line hidden
        
        private bool _contentLoaded;
        
        /// <summary>
        /// InitializeComponent
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.30319.5")]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Uri resourceLocater = new System.Uri("/SolvoRa;component/systemsupport/operatorwiseprofilesetting.xaml", System.UriKind.Relative);
            
            #line 1 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
            System.Windows.Application.LoadComponent(this, resourceLocater);
            
            #line default
            #line hidden
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.30319.5")]
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        void System.Windows.Markup.IComponentConnector.Connect(int connectionId, object target) {
            switch (connectionId)
            {
            case 1:
            this.lyt = ((DevExpress.Xpf.LayoutControl.LayoutControl)(target));
            return;
            case 2:
            this.layoutOperator = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
            return;
            case 3:
            this.txtOperator = ((DevExpress.Xpf.Editors.TextEdit)(target));
            return;
            case 4:
            this.btnBasic = ((AppControls.ActionControl)(target));
            return;
            case 5:
            this.layoutClientCode = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
            return;
            case 6:
            this.ctxtClientcode = ((DevExpress.Xpf.Editors.ButtonEdit)(target));
            
            #line 45 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
            this.ctxtClientcode.LostFocus += new System.Windows.RoutedEventHandler(this.ctxtClientcode_LostFocus);
            
            #line default
            #line hidden
            return;
            case 7:
            this.ClientBtn = ((DevExpress.Xpf.Editors.ButtonInfo)(target));
            
            #line 50 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
            this.ClientBtn.Click += new System.Windows.RoutedEventHandler(this.ClientBtn_Click);
            
            #line default
            #line hidden
            return;
            case 8:
            this.layoutClientName = ((DevExpress.Xpf.LayoutControl.LayoutItem)(target));
            return;
            case 9:
            this.txtClientName = ((DevExpress.Xpf.Editors.TextEdit)(target));
            return;
            case 10:
            this.cOrder = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 11:
            this.cPrint = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 12:
            this.cOutstandingPosition = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 13:
            this.cRunningBalance = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 14:
            this.cMarketRate = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 15:
            this.cAllowZoom = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 16:
            this.cFinancialStatement = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 17:
            this.cDos = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 18:
            this.cXpTheme = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            case 19:
            this.cReplFrom = ((DevExpress.Xpf.Editors.TextEdit)(target));
            return;
            case 20:
            this.cDownloadLoc = ((DevExpress.Xpf.Editors.TextEdit)(target));
            return;
            case 21:
            this.dsysDte = ((DevExpress.Xpf.Editors.DateEdit)(target));
            
            #line 554 "..\..\..\SystemSupport\OperatorWiseProfileSetting.xaml"
            this.dsysDte.LostFocus += new System.Windows.RoutedEventHandler(this.dtpSysDt_LostFocus);
            
            #line default
            #line hidden
            return;
            case 22:
            this.cDisGrap = ((DevExpress.Xpf.Editors.ComboBoxEdit)(target));
            return;
            }
            this._contentLoaded = true;
        }
    }
}

#pragma warning restore 1591
