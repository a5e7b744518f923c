/*
 * Declares an empty public class Global in the FenraTo namespace, with only a parameterless
 * constructor and no state or behavior.
 */
using System.Resources;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;
using TalteTra;
using Model;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Controls;
using AppControls;

namespace FenraTo
{
    public class Global
    {
        #region
        public Global()
        {
        }
        #endregion
    }
}
