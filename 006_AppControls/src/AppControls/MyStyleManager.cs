/*
 * Applies scrollbar styles to every DevExpress GridControl under the main window and picks the
 * transition effect for a workspace. GetGridControls supplies the grids, and SetScrollBarType
 * turns the chosen ScrollBarType into a per-grid action: either merge MyScrollViewer.xaml into the
 * grid's resources or clear them. ExecuteFormEffect reads ApplicationSettings.Current and sets the
 * workspace's transition effect. For "Random" it cycles through the configured list, using the
 * static EffectIndex shared by all callers.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;

namespace AppControls
{


    public class MyStyleManager
    {
        /// <summary>
        /// Starts at 0, and each random pick advances it before reading, so the first random pick
        /// is index 1 when the list has more than one entry.
        /// </summary>
        static int EffectIndex = 0;

        public static void AddFootBallScrollBar(GridControl vGridControl)
        {
        }

        public static void AddFishScrollBar(GridControl vGridControl)
        {
        }

        public static void AddSpaceScrollBar(GridControl vGridControl)
        {
            System.Windows.ResourceDictionary vDic = new System.Windows.ResourceDictionary { Source = new System.Uri($"/AppControls;component/MyScrollViewer.xaml", UriKind.Relative) };
            // Clearing first keeps repeated calls from stacking copies of the dictionary, but it
            // also drops any other dictionary merged into the grid.
            vGridControl.Resources.MergedDictionaries.Clear();
            vGridControl.Resources.MergedDictionaries.Add(vDic);
        }

        public static List<GridControl> GetGridControls()
        {
            System.Windows.FrameworkElement vUserControl = System.Windows.Application.Current.MainWindow;


            System.Windows.FrameworkElement vParent = vUserControl;
            List<GridControl> vGrids = new List<GridControl>();

            // MainWindow can be null, for example before any window is shown; the method then
            // returns an empty list.
            if(vParent!=null)
            vGrids = ControlFinder.FindAllChildren<GridControl>(vParent);


            return vGrids;
        }

        public static void ClearAllScrollBarStyle()
        {
            GridControl vGrid;
            foreach (var item in GetGridControls())
            {
                vGrid = item;
                vGrid.Resources.MergedDictionaries.Clear();
            }
        }


        public static void SetScrollBarType(ScrollBarType vScrollBarType)
        {
            GridControl vGrid;

            switch (vScrollBarType)
            {

                case ScrollBarType.Football:
                    foreach (var item in GetGridControls())
                    {
                        vGrid = item;
                        AddFootBallScrollBar(vGrid);
                    }
                    break;
                case ScrollBarType.Fish:
                    foreach (var item in GetGridControls())
                    {
                        vGrid = item;
                        AddFishScrollBar(vGrid);
                    }
                    break;
                case ScrollBarType.Space:
                    foreach (var item in GetGridControls())
                    {
                        vGrid = item;
                        AddSpaceScrollBar(vGrid);
                    }
                    break;
                // Both values remove every merged dictionary from every grid.
                case ScrollBarType.None:
                case ScrollBarType.ScrollBarTest:
                    ClearAllScrollBarStyle();
                    break;
                default:
                    break;
            }



        }


        public static void ExecuteFormEffect(IWorkspaceManager vIWorkspace)
        {
            string vFormEffect = string.Empty;

            vFormEffect = ApplicationSettings.Current.FormEffect;

            if (vFormEffect == "Random")
            {
                List<string> vFormEffects = ApplicationSettings.Current.FormEffects;
                // Example with FormEffects ["Random","Fade","Slide"] and EffectIndex 0: the index
                // moves to 1, giving "Fade". The next call gives 2, "Slide". The one after wraps
                // to 0, "Random", which the loop skips, landing on 1 again.
                do
                {
                    if (vFormEffects.Count > EffectIndex + 1)
                    {
                        EffectIndex = EffectIndex + 1;
                    }
                    else
                    {
                        EffectIndex = 0;
                    }



                    vFormEffect = vFormEffects[EffectIndex];
                }
                while (vFormEffect == "Random" || vFormEffect == "RandomEffects");

                // Enum.Parse ignores case here but throws if the name is not a TransitionEffect
                // member.
                vIWorkspace.TransitionEffect = (TransitionEffect)Enum.Parse(typeof(DevExpress.Xpf.Core.TransitionEffect), vFormEffect, true);
            }
            else
                vIWorkspace.TransitionEffect = (TransitionEffect)Enum.Parse(typeof(DevExpress.Xpf.Core.TransitionEffect), vFormEffect, true);

            // Applied on both paths, after the effect is set.
            vIWorkspace.ApplyWorkspace("Workspace3_2");

        }



    }
}
