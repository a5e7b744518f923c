/*
 * Lets the user flag menu entries (at most 24) and send the flagged set to the system-support
 * service. The constructor starts an asynchronous menu-detail request. Its completion handler
 * deserializes the reply into _Menutree and splits it into nine tree lists by cmenuin, with
 * duplicates removed by naspuniqueid. Saving compresses the whole list, uploads it as a file, and
 * then, once the upload finishes, asks the service to apply that file by name. IsLoading is raised
 * when each remote step starts and lowered when it completes or fails. Dispose detaches the
 * handlers and aborts the client.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Collections;
using DevExpress.Printing;
using System.Linq.Expressions;
using DevExpress.Xpf.Grid.TreeList;
using DevExpress.Xpf.Ribbon;
using TalteTra;
using DevExpress.Xpf.Controls;
using Model;
using System.Reflection.Emit;
using FenraTo.SystemSupportProxy;

namespace FenraTo.SystemSupport
{
    public partial class TilesMenuSettings : BaseControl, IBaseControl
    {
        #region GlobalVariable
        /// <summary>
        /// Replaced with a fresh client both for the initial load and after each upload. Handlers
        /// are detached from whichever instance is current when its reply arrives or in Dispose.
        /// </summary>
        SystemSupportProxy.SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Shared menu list: filled by the load handler, displayed through the trees, and counted
        /// and uploaded by SaveClick.
        /// </summary>
        List<MenuTreeSC> _Menutree = new List<MenuTreeSC>();
        /// <summary>
        /// Kept so the upload started in SaveClick stays referenced until its completion or error
        /// event fires.
        /// </summary>
        Uploader objUploader = null;
        #endregion GlobalVariable

        #region Constructor
        public TilesMenuSettings()
        {
            InitializeComponent();            
            // The load runs asynchronously, so the trees stay empty until
            // mClient_getMenuDetailaCompleted runs.
            FillViewData();                               
            // Points the base control at the action bar, before CrudNavigation wires that bar's
            // callbacks.
            _CurrActionControl = btnAction;
            CrudNavigation();
            ShortCutBind();
        }
        #endregion Constructor


        private void ShortCutBind()
        {
            List<tbllds> lstParams = new List<tbllds>();
            // Lists one shortcut, Alt + S for Save, in the shortcut help grid; the help is shown
            // when the user picks Info.
            lstParams.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "MENULEVELSECURITY" });
            ShortcutKeyInfo.FillGrid(lstParams, false);
        }

        #region CRUD
        private void CrudNavigation()
        {
            // Both callbacks return true whatever happens inside, including when SaveClick stops
            // at a validation message.
            btnAction.SaveFunc = () =>
            {
                SaveClick();
                return true;
            };

            btnAction.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        #endregion CRUD       
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        private void SaveClick()
        {
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.Ques_YesNo);
            if (result == ErrorWindow.Result.Yes)
            {
                // Counts only entries whose ctilesset is true. With none flagged, or with no list
                // loaded, nothing is uploaded.
                if (_Menutree == null || _Menutree.Where(x => x.ctilesset == true).Count() <= 0)
                {
                    MessageHelper.Show("Please select records", "Message", btnAction);
                    return;
                }
                else
                {
                    // The limit is inclusive: 24 flagged entries pass, while 25 show the message
                    // and stop the save.
                    if (_Menutree.Where(x => x.ctilesset == true).Count() > 24)
                    {
                        MessageHelper.Show("Please select only 24 records", "Message", btnAction);
                        return;
                    }
                    else
                    {
                        byte[] arrData = null; string strFileID = string.Empty;
                        // The whole list is compressed, unflagged entries included, so the service
                        // receives every entry with its ctilesset value.
                        arrData = DeCompressor.ExecuteCompressInByte<List<MenuTreeSC>>(_Menutree.ToList());

                        // Each save gets a new GUID in the file name, so repeated saves do not
                        // reuse a name.
                        strFileID = "DelStkTrf_" + Guid.NewGuid().ToString() + ".txt";
                        // IsLoading stays raised across the upload and the later service call. It
                        // is lowered only in objUploader_UploadError or
                        // mClient_UpdateMenusTilesCompleted.
                        IsLoading = true;
                        objUploader = new Uploader(strFileID, arrData);
                        // Handlers are attached before StartUpload, so no completion or error is
                        // missed.
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                        arrData = null;
                        strFileID = null;

                    }
                }
            }
        }

        private void FillViewData()
        {           
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getMenuDetailaCompleted += new EventHandler<getMenuDetailaCompletedEventArgs>(mClient_getMenuDetailaCompleted);
                // The first argument is passed as true and the second as null; the reply arrives
                // in mClient_getMenuDetailaCompleted.
                mClient.getMenuDetailaAsync(true, null);
                IsLoading = true;

        }

        

        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // A new client is created for the second step. The uploaded item's name tells the
            // service which file to apply.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.UpdateMenusTilesCompleted += new EventHandler<UpdateMenusTilesCompletedEventArgs>(mClient_UpdateMenusTilesCompleted);
            mClient.UpdateMenusTilesAsync(e.ItemInfo.Name, null);
        }

        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // An upload failure ends the save here, and UpdateMenusTilesAsync is not called.
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }




        /// <summary>
        /// Changes no text. It runs for each displayed cell and enables a node's checkbox only when
        /// that entry's crestrict is true; otherwise the checkbox is disabled. Nodes whose content
        /// is not a MenuTreeSC are left as they are.
        /// </summary>
        private void treeListMastView_CustomColumnDisplayText(object sender, DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventArgs e)
        {
            var _Test = e.Node.Content as MenuTreeSC;

            if (_Test == null)
                return;
            if (!_Test.crestrict == true)
                e.Node.IsCheckBoxEnabled = false;
            else
                e.Node.IsCheckBoxEnabled = true;
        }

        void mClient_UpdateMenusTilesCompleted(object sender, UpdateMenusTilesCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching here means a later save, which attaches to a new client anyway, cannot get
            // a second callback from this one.
            mClient.UpdateMenusTilesCompleted -= new EventHandler<UpdateMenusTilesCompletedEventArgs>(mClient_UpdateMenusTilesCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The first three characters of the result are stripped before the text is shown.
                MessageHelper.Show(e.Result.Remove(0, 3), "Message", btnAction);
                // Records whether the last tile update succeeded, so other code reading MySettings
                // can react.
                MySettings.IsTileUpdated = true;
            }
            else
                MySettings.IsTileUpdated = false;
        }


        void mClient_getMenuDetailaCompleted(object sender, getMenuDetailaCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches first, so a repeated load on this client would not run this handler twice.
            mClient.getMenuDetailaCompleted -= new EventHandler<getMenuDetailaCompletedEventArgs>(mClient_getMenuDetailaCompleted);
            // The list is cleared first, so that after a failed load SaveClick counts nothing and
            // asks the user to select records. If Execute leaves it null, SaveClick treats it as
            // empty.
            _Menutree = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
        DeCompressor.Execute<List<MenuTreeSC>>(e.Result, out _Menutree))
                if (_Menutree != null && _Menutree.Count > 0)
                {
                    // Distinct keeps the first instance of each naspuniqueid, and those are the
                    // same objects held in _Menutree. Checkbox changes made through the trees
                    // therefore reach the list that SaveClick counts.
                    var compare = new ListComparer();

                    // Each tree gets its own deduplicated copy filtered by one cmenuin code. An
                    // entry whose code matches none of the nine codes appears in no tree but is
                    // still uploaded.
                    treeListMastrCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "Mast");
                    treedaytodayCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "Dayto");
                    treeListQwriesCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "Quanevo");
                    treeListMainrepCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "MainR");
                    treeMISreportCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "MIS");
                    treeSysSupCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "SysSu");
                    treeGUtilityCont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "GenUt");
                    treePersAddonICont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "PerAdI");
                    treePersAddonIICont.ItemsSource = _Menutree.Distinct(compare).ToList().Where(c => c.cmenuin == "PerAdII");

                }
        }

        #region IBaseControl members
        public string GetTitle()
        {
            return "Tiles Menu Settings";
          
        }

        public Control DefaultFocusableControl
        {
            get { return TabControl; }
        }

        /// <summary>
        /// Teardown order: client handlers are removed and the client aborted first, so no late
        /// reply touches the cleared controls. After that, item sources, event handlers and
        /// references are released.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.UpdateMenusTilesCompleted -= new EventHandler<UpdateMenusTilesCompletedEventArgs>(mClient_UpdateMenusTilesCompleted);
                mClient.getMenuDetailaCompleted -= new EventHandler<getMenuDetailaCompletedEventArgs>(mClient_getMenuDetailaCompleted);
                // Abort drops any reply still pending from a load or update.
                mClient.Abort();
                mClient = null;

            }
            
            layoutGroup1 = layoutGroup3 = null;
            btnAction = null;
            DaytodayTab = null;
            gcMasterCheckBox = null;
            MasterTab = DaytodayTab = QweriesTab = MainReportTab = MISReportTab = SysSupTab = GeneralUtilityTab = MasterTab = DaytodayTab = QweriesTab = MainReportTab = MISReportTab = SysSupTab = GeneralUtilityTab = PersAddonTabI = PersAddonTabII = null;

            myViewControl.Items.Clear();
            myViewControl = null;

            treedaytodayCont.Columns.Clear();
            treedaytodayCont.ItemsSource = null;
            treedaytodayCont = null;

            // Clearing every ItemsSource releases the filtered sequences that refer to _Menutree.
            treeGUtilityCont.ItemsSource = treeListMainrepCont.ItemsSource = treeListMastrCont.ItemsSource = treeListQwriesCont.ItemsSource = treeMISreportCont.ItemsSource = treePersAddonICont.ItemsSource = treePersAddonIICont.ItemsSource = treeSysSupCont.ItemsSource = null;

            treeMISreportCont = treeListQwriesCont = treeListMastrCont = treeListMainrepCont = treeSysSupCont = treeGUtilityCont = treeGUtilityCont = treePersAddonICont = treePersAddonIICont = null;


            // The same display-text handler was attached to all nine views, so each view detaches
            // it separately.
            treeListMaineportView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treeGUtilityView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treeListMastView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treeListQweiesView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treeMISrepView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treePersAddonIIView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treePersAddonIView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treeSyssupView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);
            treedaytodayView.CustomColumnDisplayText -= new DevExpress.Xpf.Grid.TreeList.TreeListCustomColumnDisplayTextEventHandler(treeListMastView_CustomColumnDisplayText);

            treedaytodayView = treeSyssupView = treePersAddonIView = treePersAddonIIView = treeMISrepView = treeListQweiesView = treeListMastView = treeGUtilityView = treeListMaineportView = null;
            objUploader = null;
            _Menutree = null;

            Layoutroot.DataContext = null; Layoutroot = null;
            this.DataContext = null;
            this.Content = null;

        }
        #endregion

        /// <summary>
        /// Treats two entries as equal when their naspuniqueid values match, whatever their other
        /// fields hold.
        /// </summary>
        public class ListComparer : IEqualityComparer<MenuTreeSC>
        {

            public bool Equals(MenuTreeSC obj1, MenuTreeSC obj2)
            {
                if (obj1.naspuniqueid == obj2.naspuniqueid)
                    return true;
                else
                    return false;
            }

            public int GetHashCode(MenuTreeSC obj1)
            {
                // Hashes the same key that Equals compares, so entries that are equal land in the
                // same bucket, as Distinct requires.
                return obj1.naspuniqueid.GetHashCode();
            }
        }
    }
}
