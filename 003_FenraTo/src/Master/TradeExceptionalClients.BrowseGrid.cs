/*
 * Drives a browse grid that one screen shares among several master-data options, branching on
 * tcOptionname. GenerateBrowseWindow configures lo_BrwsGrid's title and columns per option, and
 * the double-click handler reads the focused row back, casts it to the entity type for the same
 * option, binds it as LayoutRoot's DataContext, copies some fields into editors and switches to
 * the first tab. The option strings and field names in the two methods must stay in step, because
 * each cast only succeeds when the grid holds rows of the expected type. GenerateBrowseWindow1
 * builds a fixed four-column client layout into mSearchBox from pipe-separated strings instead of
 * per-column argument lists.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls; 
using DevExpress.Xpf.Grid;
using Model;
using DevExpress.Xpf.Editors.Validation;
using System.Threading;
using System.Timers;
using Timer = System.Timers.Timer;
using System.Management;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Core.Serialization;


namespace FenraTo.Master
{
    /// <summary>
    /// Interaction logic for TradeExceptionalClients.xaml
    /// </summary>
    public partial class TradeExceptionalClients : BaseControl, IBaseControl
    {
        #region Browse Grid
        /// <summary>
        /// SelectedRecordNo is not read; the row is taken from the grid's SelectedItem. Every
        /// branch first returns when FocusedRowHandle is negative, which means no data row is
        /// focused, so nothing is bound and the tab does not change.
        /// </summary>
        private void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (tcOptionname == "brGeneralMas2702")
            {
                if (lo_BrwsGrid.GridControl.View.FocusedRowHandle < 0)
                {
                    return;
                }
                filedirectory lo;
                // For this option the grid must hold filedirectory rows, since `as` gives null for
                // any other type and the property reads below dereference the result.
                lo = lo_BrwsGrid.GridControl.SelectedItem as filedirectory;
                // Setting DataContext hands the whole row to LayoutRoot's bindings, and the lines
                // after it also set the editors directly from the same object.
                LayoutRoot.DataContext = lo;
                this.cbFileType.Text = lo.cFiletype;
                this.cboExchange.Text = lo.cExchcode;
                // ToString turns the book type code into its string form before it goes into the
                // combo's EditValue.
                cboBookType.EditValue = lo.cBooktypecode.ToString() ;
                this.ctxtfiledirectory.Text = lo.cfiledirectory;
                this.ctxtfilename.Text = lo.cfileName;
                this.ctxtbankcode.Text = lo.cbankcode;
                this.ctxtfileformat.Text = lo.cfileformat;
                // BeginInvoke queues the tab switch on the dispatcher, so it runs after the
                // current double-click handling has finished rather than inside it.
                this.Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; })); //-- Logic to set Active tab in Tabitem 
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                if (lo_BrwsGrid.GridControl.View.FocusedRowHandle < 0)
                {
                    return;
                }
                rmscatlookup _obj;
                // Apart from the DataContext, nothing is copied by hand for this option, so the
                // form depends on LayoutRoot's bindings alone.
                _obj = lo_BrwsGrid.GridControl.SelectedItem as rmscatlookup;
                LayoutRoot.DataContext = _obj; 
                this.Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; })); //-- Logic to set Active tab in Tabitem  
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                if (lo_BrwsGrid.GridControl.View.FocusedRowHandle < 0)
                {
                    return;
                }
                rmschildcat _obj;
                _obj = lo_BrwsGrid.GridControl.SelectedItem as rmschildcat;
                LayoutRoot.DataContext = _obj;
                // The product combo receives the description text, matching the "Product Code"
                // column, which GenerateBrowseWindow maps to CPRODUCTDESCRIPTION.
                this.cbproductcode.Text = _obj.CPRODUCTDESCRIPTION;
                this.Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; })); //-- Logic to set Active tab in Tabitem  
            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                if (lo_BrwsGrid.GridControl.View.FocusedRowHandle < 0)
                {
                    return;
                }
                LoginMessageMaster _obj;
                _obj = lo_BrwsGrid.GridControl.SelectedItem as LoginMessageMaster;
                LayoutRoot.DataContext = _obj;
                // Start and end dates go straight into the date editors' DateTime, alongside the
                // DataContext binding.
                dtStart.DateTime = _obj.tdStartdt;
                dtEnd.DateTime = _obj.tdEnddt;
                ctxtMessage.Text = _obj.LoginMessage;
                CboCircularFor.Text = _obj.cLoginmessageFor;
                this.Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; })); //-- Logic to set Active tab in Tabitem  
            }
            else
            {
                // This fallback serves every option not matched above, including brGeneralMas2872
                // and brGeneralMas2881, and all of them expect TerminalEntity rows.
                if (lo_BrwsGrid.GridControl.View.FocusedRowHandle < 0)
                {
                    return;
                }



                TerminalEntity lo;
                lo = lo_BrwsGrid.GridControl.SelectedItem as TerminalEntity;
                LayoutRoot.DataContext = lo;
                // For brGeneralMas2872 only the exchange combo is set, from ClientCode, which is
                // the single field that option's browse layout shows.
                if (tcOptionname == "brGeneralMas2872")
                {
                    cboExchange.EditValue = lo.ClientCode;
                }
                else
                {
                    // Both the URL box and the terminal code box receive CTERMINALCODE; the
                    // brGeneralMas2881 layout labels that same field "URL".
                    this.txtURL.Text = lo.CTERMINALCODE;
                    this.txtTerminalCode.Text = lo.CTERMINALCODE;
                    this.ctxtClientCode.Text = lo.ClientCode;
                    if (tcOptionname == "brGeneralMas2881")
                        this.ctxtClientSecret.Text = lo.ClientCode;
                    this.ctxtClientName.Text = lo.ClientName;
                    this.txtbankURL.Text = lo.cbankurl;
                    this.txtbankresponceurl.Text = lo.cdownloaddocresponceurl;
                    this.txtcancelurl.Text = lo.ccancelesignresponceurl; 
                }

                this.Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; })); //-- Logic to set Active tab in Tabitem    
            }
        }

        /// <summary>
        /// Each branch clears the filter, hides the group panel, turns off KeepPosition and sets a
        /// title, then calls the column setters with one argument per column. The nth argument of
        /// every setter describes the same column, so adding or removing a column means editing
        /// every call in that branch in the same position.
        /// </summary>
        private void GenerateBrowseWindow()
        { 
            if (tcOptionname == "brGeneralMas2702")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse File Directories");
                // brwdata chooses between eight columns, ending with coutputfilename, and seven
                // without it; only the seven-column layout sets a ReportCode on the view.
                if (brwdata)
                {
                    lo_BrwsGrid.SetFieldHeader("File Type", "Exchange Code", "Book Type", "File Directory", "File Name", "Bank Code", "File Format", "Output File Name");
                    lo_BrwsGrid.SetColumnWidth("100", "70", "70", "188", "177", "100", "100", "100");
                    lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C", "C", "C");
                    lo_BrwsGrid.SetFieldName("cFiletype", "cExchcode", "cBooktype", "cfiledirectory", "cfileName", "cbankcode", "cfileformat", "coutputfilename");
                    lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N");
                    lo_BrwsGrid.GridControl.ShowLoadingPanel = true;

                }

                else if (!brwdata)
                {
                    lo_BrwsGrid.SetFieldHeader("File Type", "Exchange Code", "Book Type", "File Directory", "File Name", "Bank Code", "File Format" );
                    lo_BrwsGrid.SetColumnWidth("100", "70", "70", "188", "177", "100", "100");
                    lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C", "C");
                    lo_BrwsGrid.SetFieldName("cFiletype", "cExchcode", "cBooktype", "cfiledirectory", "cfileName", "cbankcode", "cfileformat");
                    lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N");
                    lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
                    lo_BrwsGrid.GridView.ReportCode = "764";

                }
            }
            else if (tcOptionname == "brPersonalAd2754")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse RMS Category Lookup");
                // Field names here are the uppercase property names of rmscatlookup, the type the
                // double-click handler casts to for this option.
                lo_BrwsGrid.SetFieldHeader("All Level Category", "Product Code", "User Level Category", "Ucc Category", "Exposure Limit", "Turnover Limit", "Gross Exposer Der Limit", "Combined Limit");
                lo_BrwsGrid.SetColumnWidth("100", "80", "100", "100", "100", "100", "100", "100");
                lo_BrwsGrid.SetDataType("C", "N", "C", "C", "N", "N", "N", "N");
                lo_BrwsGrid.SetFieldName("CALLLEVELCATEGORY", "CPRODUCTDESCRIPTION", "CUSERLEVELCATEGORY", "CUCCCATEGORY", "NEXPOSURELIMIT", "NTURNOVERLIMIT", "NGROSSEXPOSUREDERLIMIT", "NCOMBINEDLIMIT");
                lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N");
            }
            else if (tcOptionname == "brPersonalAd2755")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse RMS Child Category");
                // This is the same layout as brPersonalAd2754 plus a ninth CSEGMENT column, with
                // the child-level category in place of the user-level one.
                lo_BrwsGrid.SetFieldHeader("All Level Category", "Product Code", "Child Level Category", "Ucc Category", "Exposure Limit", "Turnover Limit", "Gross Exposer Der Limit", "Combined Limit", "Segment");
                lo_BrwsGrid.SetColumnWidth("100", "80", "100", "100", "100", "100", "100", "100","100");
                lo_BrwsGrid.SetDataType("C", "N", "C", "C", "N", "N", "N", "N","N");
                lo_BrwsGrid.SetFieldName("CALLLEVELCATEGORY", "CPRODUCTDESCRIPTION", "CCHILDLEVELCATEGORY", "CUCCCATEGORY", "NEXPOSURELIMIT", "NTURNOVERLIMIT", "NGROSSEXPOSUREDERLIMIT", "NCOMBINEDLIMIT", "CSEGMENT");
                lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N");
            }
            else if (tcOptionname == "brGeneralMas2841")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse Risk Exceptional Clients");
                lo_BrwsGrid.SetFieldHeader("Client Code", "Client Name");
                lo_BrwsGrid.SetColumnWidth("80", "200");
                lo_BrwsGrid.SetDataType("C", "C", "C", "C");
                lo_BrwsGrid.SetFieldName("ClientCode", "ClientName");
                lo_BrwsGrid.SetColumnVisible("Y", "Y");
                lo_BrwsGrid.SetColumnSummary("N", "N");
                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;

            }
            else if (tcOptionname == "brGeneralMas2872")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse Option Exceptional");
                // The header reads "Operator Name", but the column is bound to ClientCode, the
                // value the double-click handler copies into cboExchange.
                lo_BrwsGrid.SetFieldHeader("Operator Name");
                lo_BrwsGrid.SetColumnWidth("350");
                lo_BrwsGrid.SetDataType("C");
                lo_BrwsGrid.SetFieldName("ClientCode");
                lo_BrwsGrid.SetColumnVisible("Y");
                lo_BrwsGrid.SetColumnSummary("N");
                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            }
            else if (tcOptionname == "brGeneralMas2913")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse Login Message");
                // These four fields are the ones the double-click handler copies into dtStart,
                // dtEnd, ctxtMessage and CboCircularFor.
                lo_BrwsGrid.SetFieldHeader("Start Date", "End Date", "Special Message", "Login For");
                lo_BrwsGrid.SetColumnWidth("120", "120", "250", "80");
                lo_BrwsGrid.SetDataType("D", "D", "C", "C");
                lo_BrwsGrid.SetFieldName("tdStartdt", "tdEnddt", "LoginMessage", "cLoginmessageFor");
                lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y");
                lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N");
                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;

            }
            else if (tcOptionname == "brGeneralMas2881")
            {
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse Clients");
                // All nine lists hold nine entries; the handler for this option reads
                // CTERMINALCODE, ClientCode, ClientName and the three URL fields back into
                // editors.
                lo_BrwsGrid.SetFieldHeader("URL", "Client ID","Client Secret", "Entry date", "Operator", "Machine IP","Bank URL", "Download Doc Responce URL", "Cancel Sign Responce URL");
                lo_BrwsGrid.SetColumnWidth("150", "100","150","100", "100", "100","100", "100","100");
                lo_BrwsGrid.SetDataType("C", "C","C","D", "C", "C", "C", "C","C");
                lo_BrwsGrid.SetFieldName("CTERMINALCODE", "ClientCode","ClientName", "tdtransdate", "coperator", "cip", "cbankurl", "cdownloaddocresponceurl","ccancelesignresponceurl");
                lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
               lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N");
                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;

            }
            else
            {
                // This is the default layout for any option not listed, with the same four columns
                // that GenerateBrowseWindow1 builds into mSearchBox.
                lo_BrwsGrid.GridControl.FilterString = string.Empty;
                lo_BrwsGrid.GridView.ShowGroupPanel = false;
                lo_BrwsGrid.KeepPosition = false;
                lo_BrwsGrid.SetTitle("Browse Trade Exceptional Clients");
                lo_BrwsGrid.SetFieldHeader("Terminal Code", "Client Code", "Client Name", "Branch Code");
                lo_BrwsGrid.SetColumnWidth("100", "100", "150", "100");
                lo_BrwsGrid.SetDataType("C", "C", "C", "C");
                lo_BrwsGrid.SetFieldName("CTERMINALCODE", "ClientCode", "ClientName", "brcode");
                lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y");
                lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N");
                lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            }
           
        }
        /// <summary>
        /// Clears mSearchBox's columns first so Generate starts from an empty column set, then
        /// passes each column property as one pipe-separated string. The target grid is
        /// mSearchBox.GridControl, while the title and filter reset are applied to lo_BrwsGrid.
        /// </summary>
        private void GenerateBrowseWindow1()
        {
            mSearchBox.Columns.Clear();
            lo_BrwsGrid.GridControl.FilterString = string.Empty;
            string strHdr = string.Empty;
            string strFldNm = string.Empty;
            string strVisFld = string.Empty;
            string strSummary = string.Empty;
            string strDataType = string.Empty;
            string strWidth = string.Empty;
            lo_BrwsGrid.Title = "Account Search";
            // Every string below has four pipe-separated entries, and entry n in each one
            // describes the same column, for example Client Name is ClientName, visible, 150 wide,
            // type C.
            strHdr = "Terminal Code|Client Code|Client Name|Branch Code";

            strFldNm = "CTERMINALCODE|ClientCode|ClientName|brcode";
            strVisFld = "Y|Y|Y|Y";
            strWidth = "100|100|150|100";
            strDataType = "C|C|C|C";
            strSummary = "N|N|N|N";
            lo_BrwsGrid.Generate(strHdr, strFldNm, strVisFld, strWidth, strDataType, strSummary, mSearchBox.GridControl, "", false, "", "");
        }
        #endregion
    }
}
