/*
 * When MySettings.IsTileUpdated is set at construction, the control requests the menu tree from
 * the support service asynchronously and fills tileLayoutControl1 in the completion handler. Each
 * tile gets MenuPage's colours and is enabled at opacity 100 if its tag names an entry in the
 * constructor's list, otherwise it is dimmed to 0.5. Clicks reach myTileClick subscribers only for
 * enabled tiles.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.SystemSupportProxy;
using Model;

namespace FenraTo
{
    public partial class QuickTile2 : UserControl
    {

        public List<MenuTreeSC> _Menutree = new List<MenuTreeSC>();

        private EventHandler _myTileClick;

        public event EventHandler myTileClick
        {
            // Lock-free subscribe: read the current delegate, build the combined one, and swap it
            // in only if the field still holds what was read; otherwise retry with the newer
            // value, so no handler is lost.
            add { EventHandler handler = _myTileClick; EventHandler prevHandler; do { prevHandler = handler; handler = System.Threading.Interlocked.CompareExchange(ref _myTileClick, (EventHandler)Delegate.Combine(prevHandler, value), prevHandler); } while (handler != prevHandler); }
            remove { EventHandler handler = _myTileClick; EventHandler prevHandler; do { prevHandler = handler; handler = System.Threading.Interlocked.CompareExchange(ref _myTileClick, (EventHandler)Delegate.Remove(prevHandler, value), prevHandler); } while (handler != prevHandler); }
        }

        public MenuTreeSC ReportData
        {
            get { return DataContext as MenuTreeSC; }
            set { DataContext = value; }
        }

        SystemSupportServiceClient mClient = null;
        App app = (App)Application.Current;


        List<MenuLevelName> FillMenuLevelNameSC = null;



        public QuickTile2(List<MenuLevelName> FillMenuLevelNameSC = null)
        {
            InitializeComponent();
            this.FillMenuLevelNameSC = FillMenuLevelNameSC;
            // Skipped unless the shared flag is set; a successful non-empty load clears it, so
            // tiles built afterwards make no service call.
            if (MySettings.IsTileUpdated) FillTiles();
        }

        private void FillTiles()
        {

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getMenuDetailaCompleted += new EventHandler<FenraTo.SystemSupportProxy.getMenuDetailaCompletedEventArgs>(mClient_getMenuDetailaCompleted);
            mClient.getMenuDetailaAsync(false);            
        }

        void mClient_getMenuDetailaCompleted(object sender, SystemSupportProxy.getMenuDetailaCompletedEventArgs e)
        {
            mClient.getMenuDetailaCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getMenuDetailaCompletedEventArgs>(mClient_getMenuDetailaCompleted);
            _Menutree = null;
            // If ErrorHandle reports failure, Execute is skipped by short-circuit and _Menutree
            // stays null, leaving the tiles untouched.
            if(
                DeCompressor.ErrorHandle(e.Error) && 
                DeCompressor.Execute<List<MenuTreeSC>>(e.Result, out _Menutree,true))
            {
                if (_Menutree != null && _Menutree.Count > 0)
                {
                    
                    this.tileLayoutControl1.Visibility = Visibility.Visible;

                    var FinalResult = _Menutree;
                    List<MenuTreeSC> loMenuQui = new List<MenuTreeSC>();

                    FinalResult.ForEach(x =>
                    {
                        x.CBACKGROUND = MenuPage.colorToback;
                        x.CFOREGROUND = MenuPage.colorToFore;
                        // Substring(2) drops TileTag's first two characters before an exact,
                        // case-sensitive match on MenuName; it runs only for a non-empty list, and
                        // a tag shorter than two characters would throw.
                        if (FillMenuLevelNameSC!=null && FillMenuLevelNameSC.Count>0&&FillMenuLevelNameSC.Where(y => y.MenuName == x.TileTag.Substring(2)).Count() > 0) 
                        { 
                            loMenuQui.Add(x);
                            x.myOpacity = 100;
                        }                       
                        else
                            x.myOpacity = 0.5; 
                        
                    });
                 
                    // For this license value without OleClass, only matched tiles are shown;
                    // otherwise all tiles appear, with unmatched ones dimmed.
                    if (app.lcLicVal == "SYNERO-00001" && !CurrentUser.OleClass)
                        this.tileLayoutControl1.ItemsSource = loMenuQui;
                    else
                        this.tileLayoutControl1.ItemsSource = FinalResult;
                    MySettings.IsTileUpdated = false;
                }
            }

        }

        public void tile_FirmMenu_Click(object sender, EventArgs e)
        {
            // Convert.ToInt16 rounds to nearest even, so opacity 100 gives 100 and 0.5 gives 0;
            // only full-opacity tiles raise the event.
            if(Convert.ToInt16((sender as DevExpress.Xpf.LayoutControl.Tile).Opacity)==100)
                _myTileClick(sender, e);
        }

        
        
    }
}
