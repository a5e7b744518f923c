/*
 * Exposes the DataContext of four layout roots as typed properties, so callers can read or replace
 * the object each FATCA section binds to. No state is held here beyond those DataContext values.
 */
using System.Windows.Controls;
using TalteTra;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.LookUp;
using System.Linq.Expressions;
using DevExpress.Xpf.Grid;
using Model;


namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    public partial class cliUccDetails : BaseControl, IBaseControl
    {

        public FatcaDetailsSC FatcaDetailsContext
        {
            // A direct cast throws InvalidCastException if the DataContext holds another type;
            // null passes through unchanged.
            get { return (FatcaDetailsSC)LayoutRootFatca.DataContext; }
            // Assigning replaces the inherited binding source for every child under
            // LayoutRootFatca.
            set { LayoutRootFatca.DataContext = value; }
        }
        public FatcaDetailsISC FatcaDetailsIContext
        {
            get { return (FatcaDetailsISC)LayoutRootFatca1.DataContext; }
            set { LayoutRootFatca1.DataContext = value; }
        }
        public SecondHolderFatcaDetailsSC SHFatcaDetailsContext
        {
            get { return (SecondHolderFatcaDetailsSC)LayoutRootShFatca.DataContext; }
            set { LayoutRootShFatca.DataContext = value; }
        }

        public ThirdHolderFatcaDetailsSC THFatcaDetailsContext
        {
            get { return (ThirdHolderFatcaDetailsSC)LayoutRootThFatca.DataContext; }
            set { LayoutRootThFatca.DataContext = value; }
        }

    }
}
