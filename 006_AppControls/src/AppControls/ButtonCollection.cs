/*
 * Keeps an ordered, observable list of button settings. Each added or inserted entry gets a name
 * taken from its type, a tooltip, a new ToolTip for its shortcut, and an Image styled from the
 * application resource "DeviceButtonImageHelper". Each entry's Index records a position. Because
 * the class derives from ObservableCollection, every add, insert or removal raises
 * CollectionChanged.
 */
using System; 
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using FenraTo.CustomControl;

namespace AppControls
{
    public class ButtonCollection : ObservableCollection<FenraTo.CustomControl.ButtonSettings>
    {
        //PRIV...............................................
        private string GetButtonShortCut(ButtonType vButtonType)
        {
            return MySettings.ButtonShortCuts[vButtonType];
        }

        //PUB...............................................
        internal void AddButton(FenraTo.CustomControl.ButtonSettings CS)
        {
            // Index is set before Add, so it equals the slot the button lands in. For example,
            // with two buttons already present the new one gets 2.
            CS.Index = this.Count;
            CS.Name = CS.ButtonType.ToString();
            CS.CreateToolTipProperty();
            // Link buttons get a fixed tooltip from Main instead of a shortcut lookup. Every other
            // type is looked up by its ButtonType.
            if (CS.ButtonType == ButtonType.Link)
                CS.ToolTip = Main.Tooltip_CreateCopyLink;
            else
                CS.ToolTip = GetButtonShortCut(CS.ButtonType);
            CS.ButtonShortCut = new ToolTip();
            // If the resource is not a Style, the as cast yields null and the Image gets no style.
            Style aStyle = Application.Current.Resources["DeviceButtonImageHelper"] as Style;
            CS.ButtonContent = new Image()
            {
                Style = aStyle
            };

            this.Add(CS);
        }

        internal void InsertButton(int vIndex, FenraTo.CustomControl.ButtonSettings CS)
        {
            CS.Index = this.Count;
            CS.Name = CS.ButtonType.ToString();
            CS.CreateToolTipProperty();
            CS.ToolTip = GetButtonShortCut(CS.ButtonType);
            CS.ButtonShortCut = new ToolTip();
            Style aStyle = Application.Current.Resources["DeviceButtonImageHelper"] as Style;
            CS.ButtonContent = new Image()
            {
                Style = aStyle
            };
            this.Insert(vIndex, CS);
        }

        public void Hide(ButtonType vButtonType)
        {
            // SingleOrDefault throws if two entries share the type. If no entry matches, nothing
            // is removed, but renumbering still runs.
            FenraTo.CustomControl.ButtonSettings aButton = this.SingleOrDefault(b => b.ButtonType == vButtonType);
            if (aButton != null)
                base.Remove(aButton);

            int i = 0;
            // Renumbers the remaining buttons 0..n-1 in list order. For example, hiding the middle
            // of Index 0,1,2 leaves the other two with 0 and 1.
            this.ToList().ForEach(j => j.Index = i++);                  
        }
        
        /// <summary>
        /// Unlike Hide, this leaves the remaining Index values unchanged, so gaps can appear.
        /// </summary>
        public void Remove(ButtonType vButtonType)
        {            
            FenraTo.CustomControl.ButtonSettings aButton = this.SingleOrDefault(b => b.ButtonType == vButtonType);
            if (aButton != null)
                base.Remove(aButton);
        }

        
    }

}
