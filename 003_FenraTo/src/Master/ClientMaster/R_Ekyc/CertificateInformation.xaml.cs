/*
 * Shows a REkycSC model's certificate details by making it the DataContext of LayoutRoot5, so the
 * XAML bindings read from it. The constructor sets it once after InitializeComponent, and
 * FillCertificateInformation can swap in another model later.
 */
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using FenraTo.Master.ClientMaster;

namespace FenraTo.Master.ClientMaster.R_Ekyc
{
    public partial class CertificateInformation : AppControls.BaseControl, IBaseControl
    {
        public CertificateInformation(Model.REkycSC _EkycSC)
        {
            InitializeComponent();
            FillCertificateInformation(_EkycSC);
        }

        public void FillCertificateInformation(Model.REkycSC _EkycSC)
        {
            EkycSCCertificateInformation = _EkycSC;
        }

        public string GetTitle()
        {
            return "Certificate Information";
        }
        public Control DefaultFocusableControl { get { return null; } }

        /// <summary>
        /// The getter reads LayoutRoot5's DataContext back, so it returns null until a model is
        /// set.
        /// </summary>
        public Model.REkycSC EkycSCCertificateInformation
        {
            get { return (Model.REkycSC)LayoutRoot5.DataContext; }
            set { LayoutRoot5.DataContext = value; }
        }

        public void Dispose()
        {
        }
        private Model.REkycSC _EkycSC = null;
    }
}
